using System.Web.UI;
using Telerik.WebControls.Serialization.Menu;

namespace Telerik.WebControls
{
	/// <summary>
	/// A settings object that keeps its values in its owner's StateBag, under keys of its own.
	/// </summary>
	public abstract class MenuObjectWithState : IClientObject
	{
		private StateView _viewState;

		protected MenuObjectWithState(string name, StateBag viewState)
		{
			_viewState = new StateView(name, viewState);
		}

		protected StateView ViewState
		{
			get
			{
				return _viewState;
			}
		}

		string IClientObject.Serialize()
		{
			return ClientSerializer.Serialize(this);
		}

		protected class StateView
		{
			private string _name;
			private StateBag _viewState;

			public StateView(string name, StateBag viewState)
			{
				_name = name;
				_viewState = viewState;
			}

			public object this[string key]
			{
				get
				{
					return _viewState[_name + "." + key];
				}
				set
				{
					_viewState[_name + "." + key] = value;
				}
			}
		}
	}
}
