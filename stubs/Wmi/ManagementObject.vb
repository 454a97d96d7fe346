' Stand-in for Windows' WMI service (System.Management), which does not run off Windows.
' It answers from the plain text table named by the environment variable WMI_STANDIN,
' one related object a line: DeviceID of the object|Property=Value|Property=Value...
Namespace Global.System.Management

    Public Class ManagementObject
        Private ReadOnly Properties As New Dictionary(Of String, String)

        Public Sub New(ByVal path As String)
            Properties("DeviceID") = path.Split("'"c)(1)
        End Sub

        Private Sub New(ByVal fields As String())
            For Each field As String In fields.Skip(1)
                Dim pair As String() = field.Split("="c, 2)
                Properties(pair(0)) = pair(1)
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Properties(name)
            End Get
        End Property

        ' The table holds one relation an object, so relatedClass is not needed.
        Public Function GetRelated(ByVal relatedClass As String) As List(Of ManagementObject)
            Return (From line In IO.File.ReadAllLines(Environment.GetEnvironmentVariable("WMI_STANDIN"))
                    Let fields = line.Split("|"c)
                    Where fields(0) = Properties("DeviceID")
                    Select New ManagementObject(fields)).ToList()
        End Function
    End Class

End Namespace
