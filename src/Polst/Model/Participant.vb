Namespace Polst.Model
    Public Class Participant
        Public Property ParticipantID As Integer
        ''' <summary>
        ''' Starts as an empty list, which the provider replaces with its query result.
        ''' </summary>
        Public Property POLSTForms As New List(Of POLSTForm)
    End Class
End Namespace
