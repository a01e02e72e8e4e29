// RadMenu's client script: opens the groups of items on hover with their animations and
// directions, raises the client events named by the OnClient* properties, and gives page
// script the menu's client API (window[clientId]).

function RadMenuClass(clientId, uniqueId, postBack, settings)
{
	this.ID = clientId;
	this.UniqueID = uniqueId;
	this.PostBack = postBack;
	this.Settings = settings;
	this.Element = document.getElementById(clientId);
	this.StateField = document.getElementById(clientId + "_ClientState");
	this.AttributeChanges = [];
	this.Rtl = window.getComputedStyle(this.Element).direction == "rtl";
	this.Items = [];
	this.AllItems = [];
	RadMenuClass.AddStyles();
	this.CreateItems(settings.Items, this.Element.querySelector("ul"), null, this.Items);
}

RadMenuClass.AddStyles = function ()
{
	if (document.getElementById("RadMenuStyles"))
		return;
	var style = document.createElement("style");
	style.id = "RadMenuStyles";
	style.textContent =
		".RadMenu ul{list-style:none;margin:0;padding:0}" +
		".RadMenu li.rmItem{position:relative}" +
		".RadMenu ul.rmHorizontal>li{display:inline-block;vertical-align:top}" +
		".RadMenu ul.rmVertical>li{display:block}" +
		".RadMenu ul.rmRootGroup.rmVertical{display:inline-block;vertical-align:top}" +
		".RadMenu div.rmSlide{display:none;position:absolute;z-index:1000}" +
		".RadMenu a.rmLink{display:block;white-space:nowrap;text-decoration:none}" +
		".RadMenu .rmDisabled>a.rmLink{cursor:default}";
	document.getElementsByTagName("head")[0].appendChild(style);
};

RadMenuClass.prototype.CreateItems = function (data, groupElement, parent, items)
{
	var elements = groupElement.children;
	for (var i = 0; i < data.length; i++)
	{
		var item = new RadMenuItemClass(this, parent, data[i], elements[i], (parent ? parent.Path + ":" : "") + i);
		items.push(item);
		this.AllItems.push(item);
		if (item.GroupElement)
			this.CreateItems(data[i].Items, item.GroupElement, item, item.Items);
	}
};

// Calls the page function named by OnClient<name> as handler(menu, eventArgs) and returns its result.
RadMenuClass.prototype.Raise = function (name, item)
{
	var handler = window[this.Settings["OnClient" + name]];
	if (typeof handler == "function")
		return handler(this, { Item: item });
};

RadMenuClass.prototype.FindItemByText = function (text)
{
	for (var i = 0; i < this.AllItems.length; i++)
	{
		if (this.AllItems[i].Text == text)
			return this.AllItems[i];
	}
	return null;
};

// Each change is "path,name,value", URI-encoded, and reaches the server items on the next postback.
RadMenuClass.prototype.SaveAttribute = function (item, name, value)
{
	this.AttributeChanges.push([item.Path, name, value].map(encodeURIComponent).join(","));
	this.StateField.value = this.AttributeChanges.join(";");
};

function RadMenuItemClass(menu, parent, data, element, path)
{
	this.Menu = menu;
	this.Parent = parent;
	this.Path = path;
	this.Text = data.Text;
	this.Value = data.Value;
	this.NavigateUrl = data.NavigateUrl;
	this.Enabled = data.Enabled;
	this.Attributes = data.Attributes;
	this.GroupSettings = data.GroupSettings;
	this.Items = [];
	this.IsOpen = false;
	this.Element = element;
	this.LinkElement = element.querySelector("a");
	this.SlideElement = element.querySelector("div.rmSlide");
	this.GroupElement = this.SlideElement ? this.SlideElement.querySelector("ul") : null;

	var item = this;
	element.addEventListener("mouseenter", function () { item.OnMouseEnter(); });
	element.addEventListener("mouseleave", function () { item.OnMouseLeave(); });
	this.LinkElement.addEventListener("click", function (e) { item.OnClick(e); });
	this.LinkElement.addEventListener("focus", function () { menu.Raise("ItemFocus", item); });
	this.LinkElement.addEventListener("blur", function () { menu.Raise("ItemBlur", item); });
}

RadMenuItemClass.prototype.OnMouseEnter = function ()
{
	var item = this;
	this.Menu.Raise("MouseOver", this);
	clearTimeout(this.CloseTimer);
	if (this.GroupElement && !this.IsOpen)
		this.OpenTimer = setTimeout(function () { item.Open(); }, this.Menu.Settings.ExpandDelay);
};

RadMenuItemClass.prototype.OnMouseLeave = function ()
{
	var item = this;
	this.Menu.Raise("MouseOut", this);
	clearTimeout(this.OpenTimer);
	if (this.IsOpen)
		this.CloseTimer = setTimeout(function () { item.Close(); }, this.Menu.Settings.CollapseDelay);
};

RadMenuItemClass.prototype.OnClick = function (e)
{
	if (!this.Enabled || this.Menu.Raise("ItemClicking", this) === false)
	{
		e.preventDefault();
		return;
	}
	this.Menu.Raise("ItemClicked", this);
	if (this.NavigateUrl)
		return;
	e.preventDefault();
	if (this.Menu.PostBack)
		__doPostBack(this.Menu.UniqueID, this.Path);
	else
		this.Open();
};

RadMenuItemClass.prototype.GetAttribute = function (name)
{
	return this.Attributes[name];
};

RadMenuItemClass.prototype.SetAttribute = function (name, value)
{
	this.Attributes[name] = value;
	this.Menu.SaveAttribute(this, name, value);
};

// The direction the item's group opens to; Auto follows the flow of the item's own group.
RadMenuItemClass.prototype.GetDirection = function ()
{
	var direction = this.GroupSettings.ExpandDirection;
	if (direction != "Auto")
		return direction;
	var flow = this.Parent ? this.Parent.GroupSettings.Flow : this.Menu.Settings.Flow;
	if (flow == "Horizontal")
		return "Down";
	return this.Menu.Rtl ? "Left" : "Right";
};

RadMenuItemClass.prototype.Open = function ()
{
	if (this.Parent && !this.Parent.IsOpen)
		this.Parent.Open();
	if (!this.GroupElement || this.IsOpen || !this.Enabled)
		return;
	var siblings = this.Parent ? this.Parent.Items : this.Menu.Items;
	for (var i = 0; i < siblings.length; i++)
	{
		if (siblings[i] != this && siblings[i].IsOpen)
			siblings[i].Close();
	}
	clearTimeout(this.CloseTimer);

	var slide = this.SlideElement;
	var settings = this.GroupSettings;
	var direction = this.GetDirection();
	slide.style.visibility = "hidden";
	slide.style.display = "block";
	var width = slide.offsetWidth, height = slide.offsetHeight;
	var left = 0, top = 0;
	if (direction == "Down")
		top = this.Element.offsetHeight;
	else if (direction == "Up")
		top = -height;
	else if (direction == "Right")
		left = this.Element.offsetWidth;
	else
		left = -width;
	if ((direction == "Down" || direction == "Up") && this.Menu.Rtl)
		left = this.Element.offsetWidth - width;
	slide.style.left = (left + settings.OffsetX) + "px";
	slide.style.top = (top + settings.OffsetY) + "px";
	slide.style.visibility = "";

	this.IsOpen = true;
	this.Animate(this.Menu.Settings.ExpandAnimation, direction, true);
	this.Menu.Raise("ItemOpen", this);
};

RadMenuItemClass.prototype.Close = function ()
{
	clearTimeout(this.OpenTimer);
	clearTimeout(this.CloseTimer);
	if (!this.IsOpen)
		return;
	for (var i = 0; i < this.Items.length; i++)
		this.Items[i].Close();
	this.IsOpen = false;
	this.Animate(this.Menu.Settings.CollapseAnimation, this.GetDirection(), false);
	this.Menu.Raise("ItemClose", this);
};

// Reveals (or hides) the group from the side it opens to, eased over the animation's Duration.
RadMenuItemClass.prototype.Animate = function (animation, direction, opening)
{
	var slide = this.SlideElement;
	var item = this;
	clearInterval(this.AnimationTimer);
	slide.style.clipPath = "";
	if (animation.Type == "None" || animation.Duration <= 0)
	{
		slide.style.display = opening ? "block" : "none";
		return;
	}
	var start = new Date().getTime();
	var side = { Down: 2, Up: 0, Right: 1, Left: 3 }[direction];
	var step = function ()
	{
		var time = Math.min((new Date().getTime() - start) / animation.Duration, 1);
		var shown = RadMenuClass.Ease(animation.Type, time);
		if (!opening)
			shown = 1 - shown;
		var insets = [0, 0, 0, 0];
		insets[side] = ((1 - shown) * 100) + "%";
		slide.style.clipPath = "inset(" + insets.join(" ") + ")";
		if (time == 1)
		{
			clearInterval(item.AnimationTimer);
			slide.style.clipPath = "";
			if (!opening)
				slide.style.display = "none";
		}
	};
	step();
	this.AnimationTimer = setInterval(step, 15);
};

// The "In" form of each easing; Out and InOut are made from it.
RadMenuClass.EaseIn = {
	Quad: function (t) { return t * t; },
	Cubic: function (t) { return t * t * t; },
	Quart: function (t) { return t * t * t * t; },
	Quint: function (t) { return t * t * t * t * t; },
	Sine: function (t) { return 1 - Math.cos(t * Math.PI / 2); },
	Expo: function (t) { return t == 0 ? 0 : Math.pow(2, 10 * (t - 1)); },
	Back: function (t) { return t * t * (2.70158 * t - 1.70158); },
	Bounce: function (t) { return 1 - RadMenuClass.OutBounce(1 - t); },
	Elastic: function (t) { return t == 0 || t == 1 ? t : -Math.pow(2, 10 * (t - 1)) * Math.sin((t - 1.075) * 2 * Math.PI / 0.3); }
};

RadMenuClass.OutBounce = function (t)
{
	if (t < 1 / 2.75)
		return 7.5625 * t * t;
	if (t < 2 / 2.75)
		return 7.5625 * (t -= 1.5 / 2.75) * t + 0.75;
	if (t < 2.5 / 2.75)
		return 7.5625 * (t -= 2.25 / 2.75) * t + 0.9375;
	return 7.5625 * (t -= 2.625 / 2.75) * t + 0.984375;
};

RadMenuClass.Ease = function (type, t)
{
	var parts = /^(InOut|In|Out)(\w+)$/.exec(type);
	if (!parts)
		return t;
	var easeIn = RadMenuClass.EaseIn[parts[2]];
	if (parts[1] == "In")
		return easeIn(t);
	if (parts[1] == "Out")
		return 1 - easeIn(1 - t);
	return t < 0.5 ? easeIn(2 * t) / 2 : 1 - easeIn(2 - 2 * t) / 2;
};
