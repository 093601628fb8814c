' Stand-in for the COM release calls of System.Runtime.InteropServices.Marshal: there is no COM here,
' and the Excel stand-in's objects are plain managed objects that hold no reference count to lower.
Namespace Global.System.Runtime.InteropServices

    Public NotInheritable Class Marshal

        Public Shared Function ReleaseComObject(o As Object) As Integer
            Return 0
        End Function

        Public Shared Function FinalReleaseComObject(o As Object) As Integer
            Return 0
        End Function
    End Class
End Namespace
