' Lets checkboxes switch client-side menu event handlers on or off. Each CheckedChanged handler
' sets one RadMenu1 client event property to a fixed script function name when its box is checked,
' or to String.Empty when unchecked. These handlers run on a postback in which that checkbox's
' state changed, so the names RadMenu1 renders follow the current checkboxes. The page's markup
' holds the script functions that the names refer to.
Namespace MenuExamplesVBNET.Menu.Examples.Design.ClientEvents
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		''' <summary>
		''' Each checkbox pairs with exactly one handler below and one OnClient property of
		''' RadMenu1; adding an event means adding all three.
		''' </summary>
		Protected WithEvents ItemClicked As System.Web.UI.WebControls.CheckBox
		Protected WithEvents MouseOut As System.Web.UI.WebControls.CheckBox
		Protected WithEvents MouseOver As System.Web.UI.WebControls.CheckBox
		Protected WithEvents ItemClicking As System.Web.UI.WebControls.CheckBox
		Protected WithEvents ItemClose As System.Web.UI.WebControls.CheckBox
		' Exclude that lines from the tutorial

		Protected RadMenu1 As Telerik.WebControls.RadMenu
		Protected Label1 As System.Web.UI.WebControls.Label
		Protected WithEvents ItemOpen As System.Web.UI.WebControls.CheckBox
		' Exclude that lines from the tutorial
		#End Region

		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'Put user code to initialize the page here
		End Sub
		#End Region
		' Exclude that lines from the tutorial
		#Region "Web Form Designer Generated Code"
		Overrides Protected Sub OnInit(ByVal e As EventArgs)
			'
			' CODEGEN: This method call is required by the Web Form Designer
			' Do not modify it using the code editor.
			'
			InitializeComponent()
			MyBase.OnInit(e)
		End Sub

		Private Sub InitializeComponent()

		End Sub
		#End Region
		' Exclude that lines from the tutorial

		#Region "Event Handlers"
		Private Sub MouseOver_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MouseOver.CheckedChanged
			' Checked stores the script function name to call on mouse over; unchecked,
			' String.Empty clears the name.
			If MouseOver.Checked Then
				RadMenu1.OnClientMouseOver = "OnMouseOver"
			Else
				RadMenu1.OnClientMouseOver = String.Empty
			End If
		End Sub

		''' <summary>
		''' Same on/off pattern for the clicking event, using the name OnClicking.
		''' </summary>
		Private Sub ItemClicking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemClicking.CheckedChanged
			If ItemClicking.Checked Then
				RadMenu1.OnClientItemClicking = "OnClicking"
			Else
				RadMenu1.OnClientItemClicking = String.Empty
			End If
		End Sub

		Private Sub ItemClicked_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemClicked.CheckedChanged
			If ItemClicked.Checked Then
				RadMenu1.OnClientItemClicked = "OnClicked"
			Else
				RadMenu1.OnClientItemClicked = String.Empty
			End If
		End Sub

		Private Sub MouseOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MouseOut.CheckedChanged
			If MouseOut.Checked Then
				RadMenu1.OnClientMouseOut = "OnMouseOut"
			Else
				RadMenu1.OnClientMouseOut = String.Empty
			End If
		End Sub

		''' <summary>
		''' Opening and closing of items follow the same pattern with OnOpen and OnClose.
		''' </summary>
		Private Sub ItemOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemOpen.CheckedChanged
			If ItemOpen.Checked Then
				RadMenu1.OnClientItemOpen = "OnOpen"
			Else
				RadMenu1.OnClientItemOpen = String.Empty
			End If
		End Sub

		Private Sub ItemClose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemClose.CheckedChanged
			If ItemClose.Checked Then
				RadMenu1.OnClientItemClose = "OnClose"
			Else
				RadMenu1.OnClientItemClose = String.Empty
			End If
		End Sub

		''' <summary>
		''' Focus and blur also follow this pattern, with OnFocus and OnBlur as the function names.
		''' </summary>
		Private Sub ItemFocus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemFocus.CheckedChanged
			If ItemFocus.Checked Then
				RadMenu1.OnClientItemFocus = "OnFocus"
			Else
				RadMenu1.OnClientItemFocus = String.Empty
			End If
		End Sub

		Private Sub ItemBlur_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemBlur.CheckedChanged
			If ItemBlur.Checked Then
				RadMenu1.OnClientItemBlur = "OnBlur"
			Else
				RadMenu1.OnClientItemBlur = String.Empty
			End If
		End Sub
		#End Region

		''' <summary>
		''' These two sit after the handlers that use them; since they are WithEvents fields, the
		''' Handles clauses above still bind to them.
		''' </summary>
		Protected WithEvents ItemFocus As System.Web.UI.WebControls.CheckBox
		Protected WithEvents ItemBlur As System.Web.UI.WebControls.CheckBox

	End Class
End Namespace
