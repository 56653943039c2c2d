Imports System.Web.Hosting
Imports Polst.Model

Namespace Polst.BusinessLogic
    Public Class ParticipantProvider
        ''' <summary>
        ''' The XML file is read on every call, and only the forms whose participant attribute
        ''' equals participantId are kept.
        ''' </summary>
        Public Function GetParticipant(participantId As Integer) As Participant
            Dim forms = XElement.Load(HostingEnvironment.MapPath("~/App_Data/POLSTForms.xml"))
            ' An unknown participant still gets a Participant, with an empty form list.
            Return New Participant With {.ParticipantID = participantId, .POLSTForms = (
                From form In forms.<form> Where form.@participant = participantId
                Select New POLSTForm With {.PolstFormId = form.@id, .FormStatus = form.@status, .RegistryFormVersionId = form.@version}).ToList()}
        End Function
    End Class
End Namespace
