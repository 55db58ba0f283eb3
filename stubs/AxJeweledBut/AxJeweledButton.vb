' Stand-in for the AxJeweledBut interop wrapper of the "Jeweled button" ActiveX control used on the
' purchase and sale screens. Only the members the program calls: a plain Button that raises
' ClickEvent and KeyPressEvent as the ActiveX wrapper does.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AxJeweledBut

    Public Class __JeweledButton_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Delegate Sub __JeweledButton_KeyPressEventHandler(ByVal sender As Object, ByVal e As __JeweledButton_KeyPressEvent)

    Public Class AxJeweledButton
        Inherits Button
        Implements ISupportInitialize

        Public Event ClickEvent As EventHandler
        Public Event KeyPressEvent As __JeweledButton_KeyPressEventHandler

        ''' <summary>The design-time state of the ActiveX control; accepted and not read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The caption was kept in OcxState; without it the button shows its name less the "btn" prefix.</summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If Text = "" AndAlso Name <> "" Then
                Dim t As String = If(Name.StartsWith("btn", StringComparison.OrdinalIgnoreCase), Name.Substring(3), Name)
                If t <> "" Then Text = Char.ToUpperInvariant(t(0)) & t.Substring(1)
            End If
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim a As New __JeweledButton_KeyPressEvent(CShort(AscW(e.KeyChar)))
            RaiseEvent KeyPressEvent(Me, a)
            If a.keyAscii = 0 Then e.Handled = True
        End Sub
    End Class

End Namespace
