Imports System.Web.UI
Imports System.Web
Imports Polst.Model
Imports Polst.BusinessLogic

Public Class VBBasePage
    Inherits Page
    ''' <summary>
    ''' Starts as an empty Participant from the constructor and is replaced in Page_Init when the
    ''' request carries a pid, so pages without a pid still read an object rather than Nothing.
    ''' </summary>
    Protected objParticipant As Polst.Model.Participant

    Sub New()
        objParticipant = New Polst.Model.Participant
    End Sub

    Private Sub Page_Init(sender As Object, e As system.EventArgs) Handles Me.Init
        If Request.Params("pid") IsNot Nothing Then
            Dim p As Polst.BusinessLogic.ParticipantProvider = New ParticipantProvider
            ' Integer.Parse throws if pid is not a whole number, and Request.Params reads pid from
            ' the query string, form, cookies or server variables.
            objParticipant = p.GetParticipant(Integer.Parse(Request.Params("pid")))
        End If
    End Sub

    Public Function ParticipantHasPendingForm() As Boolean
        Dim result As Boolean = False
        If objParticipant.POLSTForms.Count > 0 Then
            ' True as soon as any form has status _Pending, and an empty list gives False.
            Dim pendingPolstForm As POLSTForm = objParticipant.POLSTForms.Where(Function(p) (p.FormStatus = POLSTForm.Registry_Form_Status._Pending)).FirstOrDefault()
            If pendingPolstForm IsNot Nothing Then
                result = True
            End If
        End If

        Return result
    End Function

    Public Sub RedirectToPolstFormView(participant As Participant, Optional ByVal polstFormId As Integer = -1)
        If participant.POLSTForms.Count > 0 AndAlso polstFormId = -1 Then
            ' Without an explicit id, the highest PolstFormId is chosen, so ids 3, 7 and 5 give 7.
            polstFormId = (From q In participant.POLSTForms Select formId = q.PolstFormId).Max
        End If
        Dim form As New POLSTForm
        If polstFormId <> -1 Then
            ' If no form has that id, the new empty POLSTForm is kept.
            form = If(participant.POLSTForms.Where(Function(p) (p.PolstFormId = polstFormId)).FirstOrDefault, form)
        End If

        ' An id still -1 here means the participant has no forms, so the 2011 view is used;
        ' otherwise the form's version chooses the page.
        If polstFormId = -1 OrElse form.RegistryFormVersionId = POLSTForm.RegistryFormVersion._2011Format Then
            Response.Redirect(String.Format("~/apps/forms/PolstFormView2011.aspx?rid=1&rfid={0}&pid={1}", form.PolstFormId, participant.ParticipantID))
        Else
            Response.Redirect(String.Format("~/apps/forms/PolstFormView.aspx?rid=1&rfid={0}&pid={1}", form.PolstFormId, participant.ParticipantID))
        End If

    End Sub

End Class
