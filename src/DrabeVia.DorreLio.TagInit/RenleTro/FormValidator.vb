Namespace Global.RenleTro.Windows.Forms

    ''' <summary>Keeps the controls of a form that must not be left blank.</summary>
    Public Class FormValidator

        Public Delegate Sub MovingFocusToControlDelegate(Ctrl As Control)

        ''' <summary>Raised before the validator focuses a control that is not valid.</summary>
        Public Event MovingFocusToControl As MovingFocusToControlDelegate

        Private ReadOnly m_NotBlank As New List(Of Control)

        ''' <summary>Puts the value in the control and requires it not to be blank.</summary>
        Public Sub AddNotBlank(control As Control, value As String)
            control.Text = value
            If Not m_NotBlank.Contains(control) Then m_NotBlank.Add(control)
        End Sub

        ''' <summary>False, after moving the focus to it, for a required control left blank.</summary>
        Public Function IsControlValid(control As Control) As Boolean
            If Not m_NotBlank.Contains(control) OrElse control.Text.Trim <> "" Then Return True
            RaiseEvent MovingFocusToControl(control)
            control.Focus()
            Return False
        End Function

    End Class

End Namespace
