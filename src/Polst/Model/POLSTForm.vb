Namespace Polst.Model
    Public Class POLSTForm
        Public Property PolstFormId As Integer
        Public Property FormStatus As Integer
        Public Property RegistryFormVersionId As Integer

        ''' <summary>
        ''' Status code 1 means pending, while FormStatus itself holds the raw Integer taken from
        ''' the status attribute.
        ''' </summary>
        Public Enum Registry_Form_Status
            _Pending = 1
        End Enum

        ''' <summary>
        ''' Version id 2 stands for the 2011 format.
        ''' </summary>
        Public Enum RegistryFormVersion
            _2011Format = 2
        End Enum
    End Class
End Namespace
