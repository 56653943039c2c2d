''' <summary>
''' Handles page load by reporting a pending form, or otherwise by redirecting to a form view for
''' the participant.
''' </summary>
Public Class ParticipantPage
    Inherits VBBasePage

    Private Sub ShowParticipant(sender As Object, e As EventArgs) Handles Me.Load
        If ParticipantHasPendingForm() Then
            Response.Write("Participant has a pending form.")
        Else
            ' A missing rfid becomes -1, and a non-numeric rfid makes Integer.Parse throw.
            RedirectToPolstFormView(objParticipant, If(Request.Params("rfid") Is Nothing, -1, Integer.Parse(Request.Params("rfid"))))
        End If
    End Sub
End Class
