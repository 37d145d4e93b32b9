' Stands in for the COM release calls of System.Runtime.InteropServices.Marshal. There is no COM
' here: the ArcObjects and Office objects are managed stand-ins, which Mono's Marshal refuses
' ("Value must be a Com object"). Linked into each part that releases such objects; a type in the
' project's own source is taken before the framework's, and these are the only Marshal members the
' parts call. As with COM, Nothing is refused; anything else holds no COM reference: 0 remain.
Namespace Global.System.Runtime.InteropServices
    Friend Module Marshal
        Public Function ReleaseComObject(ByVal o As Object) As Integer
            If o Is Nothing Then Throw New ArgumentNullException("o")
            Return 0
        End Function

        Public Function FinalReleaseComObject(ByVal o As Object) As Integer
            Return ReleaseComObject(o)
        End Function
    End Module
End Namespace
