Imports System
Imports System.ComponentModel
Imports System.Web.UI

Imports Telerik.WebControls
Imports Telerik.QuickStart

Namespace MenuExamplesVB.Functionality.Templates
    ''' <summary>
    ''' RadMenu1 is matched by name to the control in the markup. The class adds no logic of its
    ''' own.
    ''' </summary>
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage
        Protected RadMenu1 As Telerik.WebControls.RadMenu

        ' Exclude that lines from the tutorial

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
        End Sub

        ''' <summary>
        ''' The designer call comes before MyBase.OnInit, so its wiring exists when the base Init
        ''' runs.
        ''' </summary>
        Overrides Protected Sub OnInit(ByVal e As EventArgs)
            'This call is required by the Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub

    End Class


End Namespace
