''' <summary>
''' Masks typed characters with a bullet, turns off shortcuts and draws the text dim gray. Window
''' message &amp;HD reaches the base control only once after each read of the Text getter, which
''' sets a one-shot flag, and is dropped at all other times. Setting Text to null or empty clears
''' the text by replacing the selection.
''' </summary>
Class PasswordTextBox
    Inherits TextBox        
    Sub New()
        MyBase.New()
        SelectAll()
        SelectedText = String.Empty
        PasswordChar = "●"c
        ShortcutsEnabled = False
        ForeColor = System.Drawing.Color.DimGray
    End Sub
    Dim _allowed As Boolean
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &HD Then
            If _allowed Then
                _allowed = False
                MyBase.WndProc(m)
            Else
                Return
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Public Overrides Property Text() As String
        Get
            _allowed = True
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then
                SelectAll()
                SelectedText = ""
            Else
                MyBase.Text = value
            End If
        End Set
    End Property
End Class
