Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class CElementsEditor
Inherits UITypeEditor

    'To overrides the GetEditStyle of the item in the control collection
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' A multi-selection in the property grid passes an array as Instance, so no drop-down is
        ' offered then.
        If (TypeOf context.Instance Is Array) Then
            Return UITypeEditorEditStyle.None
        Else
            Return UITypeEditorEditStyle.DropDown
        End If
    End Function


    'overrides the EditValue
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object

        Dim editorService As IWindowsFormsEditorService = _
        CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        ' Instance must be a ClassBasePropertiesObject, and a IxnoLor.GroupPropertyClass further
        ' down, or the casts throw InvalidCastException.
        Dim propclass As LMWebCreatorKernelRes11.ClassBasePropertiesObject = CType(context.Instance, LMWebCreatorKernelRes11.ClassBasePropertiesObject)
        Dim strs() As String
        propclass.m_object.GroupGetListObjects(strs)

        Dim ctl As New UCGroup(editorService, CType(propclass, IxnoLor.GroupPropertyClass).m_group)

        Dim pos As New LMWebCreatorKernelRes11.PositionDlgInPropertygrid
        pos.Position(propclass.m_propertygrid, ctl)
        ' Blocks until the UCGroup dialog closes.
        editorService.ShowDialog(ctl)

        Return "banane"

    End Function


End Class
