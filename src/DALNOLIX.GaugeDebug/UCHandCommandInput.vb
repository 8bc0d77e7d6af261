''' <summary>
''' The manual command box: raises eChanged when the command text changes and ekeyUp for each key.
''' </summary>
Public Class UCHandCommandInput
    Inherits System.Windows.Forms.UserControl

    Public Event eChanged As EventHandler
    Public Event ekeyUp As KeyEventHandler
    Friend WithEvents xCommand As New TextBox With {.Dock = DockStyle.Fill, .CharacterCasing = CharacterCasing.Upper}

    Public Property mLoaded As Boolean

    Public Sub New()
        Me.Controls.Add(xCommand)
        Me.Height = xCommand.Height
    End Sub

    ''' <summary>
    ''' The typed command without surrounding spaces.
    ''' </summary>
    Public Property mInputCommand As String
        Get
            Return xCommand.Text.Trim()
        End Get
        Set(value As String)
            xCommand.Text = value
        End Set
    End Property

    Public Function getInputCommand() As String
        Return mInputCommand
    End Function

    Public Sub setFocusAndClear()
        xCommand.Clear()
        xCommand.Focus()
    End Sub

    Private Sub xCommand_TextChanged(sender As Object, e As EventArgs) Handles xCommand.TextChanged
        RaiseEvent eChanged(Me, e)
    End Sub

    Private Sub xCommand_KeyUp(sender As Object, e As KeyEventArgs) Handles xCommand.KeyUp
        RaiseEvent ekeyUp(Me, e)
    End Sub
End Class
