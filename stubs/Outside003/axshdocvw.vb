' Stand-in for axshdocvw (the Internet Explorer automation object that UCSPVToolbar.OpenHelp opens):
' a plain window at the asked place and size that shows the address it is navigated to.
Imports System.Windows.Forms

Namespace axshdocvw
    Public Interface IWebBrowserApp
        Property Visible() As Boolean
        Property Top() As Integer
        Property Left() As Integer
        Property Width() As Integer
        Property Height() As Integer
        ReadOnly Property HWND() As Integer
        Sub Navigate(ByVal URL As String, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object)
    End Interface

    Public Class InternetExplorerClass
        Implements IWebBrowserApp

        Private ReadOnly frmWindow As New Form
        Private ReadOnly lblAddress As New Label

        ''' <summary>
        ''' Setting these changes nothing here; in Internet Explorer they show or hide the address
        ''' bar, menu bar and toolbar.
        ''' </summary>
        Public AddressBar As Boolean = True
        Public MenuBar As Boolean = True
        Public ToolBar As Integer = 1

        Public Sub New()
            frmWindow.StartPosition = FormStartPosition.Manual
            frmWindow.Text = "Help"
            lblAddress.Dock = DockStyle.Fill
            frmWindow.Controls.Add(lblAddress)
        End Sub

        Public Property Visible() As Boolean Implements IWebBrowserApp.Visible
            Get
                Return frmWindow.Visible
            End Get
            Set(ByVal value As Boolean)
                frmWindow.Visible = value
            End Set
        End Property

        Public Property Top() As Integer Implements IWebBrowserApp.Top
            Get
                Return frmWindow.Top
            End Get
            Set(ByVal value As Integer)
                frmWindow.Top = value
            End Set
        End Property

        Public Property Left() As Integer Implements IWebBrowserApp.Left
            Get
                Return frmWindow.Left
            End Get
            Set(ByVal value As Integer)
                frmWindow.Left = value
            End Set
        End Property

        Public Property Width() As Integer Implements IWebBrowserApp.Width
            Get
                Return frmWindow.Width
            End Get
            Set(ByVal value As Integer)
                frmWindow.Width = value
            End Set
        End Property

        Public Property Height() As Integer Implements IWebBrowserApp.Height
            Get
                Return frmWindow.Height
            End Get
            Set(ByVal value As Integer)
                frmWindow.Height = value
            End Set
        End Property

        Public ReadOnly Property HWND() As Integer Implements IWebBrowserApp.HWND
            Get
                Return frmWindow.Handle.ToInt32()
            End Get
        End Property

        ''' <summary>
        ''' Flags, TargetFrameName, PostData and Headers are ignored and nothing loads: the stub
        ''' only shows URL as text, where Internet Explorer opens the page.
        ''' </summary>
        Public Sub Navigate(ByVal URL As String, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object) Implements IWebBrowserApp.Navigate
            lblAddress.Text = URL
            frmWindow.Text = "Help - " & URL
        End Sub
    End Class
End Namespace
