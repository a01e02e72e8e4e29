Namespace MenuExamplesVBNET.Menu.Examples.Design.ProgrammaticCreation
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		' Exclude that lines from the tutorial
		Protected RadMenu1 As Telerik.WebControls.RadMenu
		' Exclude that lines from the tutorial
		#End Region

		#Region "Page Load"
		''' <summary>
		''' Builds two top items with three children each on every request, postbacks included. The
		''' values come from the server's local clock.
		''' </summary>
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			' Exclude that lines from the tutorial
			' one reading of the clock serves every item, so the time and date agree
			Dim currentTime As System.DateTime = System.DateTime.Now

			'display current time in 3 submenus
			Dim itemCurrentTime As New Telerik.WebControls.RadMenuItem()
			itemCurrentTime.Text = "Current Time"
			' Only the two top items get the MainItem class; the children keep the default.
			itemCurrentTime.CssClass = "MainItem"
			' Items appear in the order they are added, so Current Time comes before Current Date.
			RadMenu1.Items.Add(itemCurrentTime)

			Dim itemHours As New Telerik.WebControls.RadMenuItem()
			' ToString adds no leading zero, so nine o'clock reads "Hours : 9".
			itemHours.Text = "Hours : " + currentTime.Hour.ToString()
			itemCurrentTime.Items.Add(itemHours)

			Dim itemMinutes As New Telerik.WebControls.RadMenuItem()
			itemMinutes.Text = "Minutes : " + currentTime.Minute.ToString()
			itemCurrentTime.Items.Add(itemMinutes)

			Dim itemSeconds As New Telerik.WebControls.RadMenuItem()
			itemSeconds.Text = "Seconds : " + currentTime.Second.ToString()
			itemCurrentTime.Items.Add(itemSeconds)

			'display current date in 3 submenus
			Dim itemCurrentDate As New Telerik.WebControls.RadMenuItem()
			itemCurrentDate.Text = "Current Date"
			itemCurrentDate.CssClass = "MainItem"
			RadMenu1.Items.Add(itemCurrentDate)

			Dim itemYear As New Telerik.WebControls.RadMenuItem()
			itemYear.Text = "Year : " + currentTime.Year.ToString()
			itemCurrentDate.Items.Add(itemYear)

			Dim itemMonth As New Telerik.WebControls.RadMenuItem()
			' Month is a number from 1 to 12, not a name.
			itemMonth.Text = "Month : " + currentTime.Month.ToString()
			itemCurrentDate.Items.Add(itemMonth)

			Dim itemDay As New Telerik.WebControls.RadMenuItem()
			itemDay.Text = "Day : " + currentTime.Day.ToString()
			itemCurrentDate.Items.Add(itemDay)

			' Exclude that lines from the tutorial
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

	End Class
End Namespace
