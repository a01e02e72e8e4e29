Imports System
Imports System.ComponentModel
Imports System.Web.UI

Imports Telerik.WebControls
Imports Telerik.QuickStart

Namespace MenuExamplesVB.Functionality.RightToLeft
    ''' <summary>
    ''' This code-behind only declares RadMenu1 and the designer hooks; it adds no right-to-left
    ''' logic of its own.
    ''' </summary>
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage
        ' Exclude that lines from the tutorial

        #Region "Declarations"
        Protected RadMenu1 As Telerik.WebControls.RadMenu
        ' Exclude that lines from the tutorial
        #End Region

        #Region "Page Load"
        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
        End Sub
        #End Region

        #Region "Web Form Designer Generated Code"
        ''' <summary>
        ''' InitializeComponent runs before MyBase.OnInit, so designer wiring is ready before base
        ''' initialization.
        ''' </summary>
        Overrides Protected Sub OnInit(ByVal e As EventArgs)
            'This call is required by the Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub
        #End Region

    End Class


End Namespace
