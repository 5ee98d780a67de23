' Stand-in for the editor's library KernManage: finds the manage object of a page object.
Namespace KernManage

    Public Class CKernelManage
        Public Function GetManageObjectFromName(ByVal kernel As LMHypKernelWrp11.CLMKernel, ByVal name As String) As KernelManageObject.CLMManageObject
            Dim obj As LMHypKernelWrp11.CLMObject = Nothing
            kernel.GetObjectFromName(name, obj)
            If obj Is Nothing Then Return Nothing
            Return obj.ManageObject
        End Function
    End Class

End Namespace
