Namespace My
    Partial Friend Class MyApplication
        Private mInfo As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo

        ''' <summary>
        ''' This library's own assembly, whatever program loads it: its name, Velvotro, is the
        ''' application key the data layer and the registry entries use.
        ''' </summary>
        Public Shadows ReadOnly Property Info() As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
            Get
                If mInfo Is Nothing Then mInfo = New Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(MyApplication).Assembly)
                Return mInfo
            End Get
        End Property
    End Class
End Namespace
