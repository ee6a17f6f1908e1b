' A control whose keyboard input can be switched off: while TextReadOnly is True, the KeyDown,
' KeyPress and KeyUp handlers mark each key event as handled.
Option Strict On
Public Class Flash_Cards_Textbox

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Chains to the parameterless constructor so InitializeComponent also runs for the
        ' designer's container overload.
        MyClass.New()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

    End Sub

    Dim m_TextReadOnly As Boolean = False
    Public Property TextReadOnly() As Boolean
        Get
            Return m_TextReadOnly
        End Get
        Set(ByVal Value As Boolean)
            m_TextReadOnly = Value
        End Set
    End Property


    Private Sub Flash_Cards_Textbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        e.Handled = Me.TextReadOnly
    End Sub

    Private Sub Flash_Cards_Textbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        e.Handled = Me.TextReadOnly
    End Sub

    Private Sub Flash_Cards_Textbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        e.Handled = Me.TextReadOnly
    End Sub
End Class
