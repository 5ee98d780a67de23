' Stand-in for the editor's library LMWebCreatorKernelRes11: the property grid's base class, the
' editor's helpers and its checked list of page elements.
Namespace LMWebCreatorKernelRes11

    Public Class CLink
    End Class

    ' The settings every element shows in the property grid.
    Public Class ClassBasePropertiesObject
        Public m_object As LMHypKernelWrp11.CLMObject
        Public m_propertygrid As PropertyGrid

        Public Sub SetObjectBase(ByVal obj As LMHypKernelWrp11.CLMObject)
            m_object = obj
        End Sub

        Public Property Maximize As Boolean
        Public Property X As Integer
        Public Property Y As Integer
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property Delai_App As String = ""
        Public Property Delai_DisApp As String = ""
        Public Property Effect As String = ""
        Public Property Link As New CLink
        Public Property ToolTip As String = ""
        Public Property RollOver As String = ""
        Public Property Event_Action As String = ""
    End Class

    Public Class VBHelpers
        Private Shared ReadOnly m_reserved As String() = ("break case catch class const continue debugger default delete do else enum export extends false finally for function if import in instanceof new null return super switch this throw true try typeof var void while with yield let static").Split(" "c)

        ' A name is valid when JavaScript can use it as an identifier.
        Public Function IsObjectNameValid(ByVal kernel As LMHypKernelWrp11.CLMKernel, ByVal name As String) As Boolean
            Return Text.RegularExpressions.Regex.IsMatch(name, "^[A-Za-z_$][A-Za-z0-9_$]*$") And Array.IndexOf(m_reserved, name) < 0
        End Function

        ' The editor gives its controls its own look here; the stand-in keeps them as laid out.
        Public Shared Sub LMInitControls(ByVal controls As Control.ControlCollection)
        End Sub
    End Class

    Public Class PositionDlgInPropertygrid
        ' Places the form on the left of the property grid, at its top.
        Public Sub Position(ByVal grid As PropertyGrid, ByVal frm As Form)
            frm.StartPosition = FormStartPosition.Manual
            Dim pt As Point = grid.PointToScreen(Point.Empty)
            frm.Location = New Point(Math.Max(0, pt.X - frm.Width), pt.Y)
        End Sub
    End Class

    ' A list of page elements to tick; it keeps the ticked names, the latest ticked first.
    Public Class LMCheckedListBox
        Inherits CheckedListBox

        Public Delegate Sub CheckedItemsChangedEventHandler()
        Public Event CheckedItemsChanged As CheckedItemsChangedEventHandler

        Public m_kernel As LMHypKernelWrp11.CLMKernel
        Private m_checked As New List(Of String)

        Public Sub Add(ByVal name As String, ByVal info As String, ByVal checked As Boolean, ByVal bitmap As Integer)
            SetItemChecked(Items.Add(name), checked)
        End Sub

        Public Sub ItemsClear()
            Items.Clear()
            m_checked.Clear()
        End Sub

        Public Function GetNameItem(ByVal index As Integer) As String
            Return CStr(Items(index))
        End Function

        Public Function CheckedItemsCount() As Integer
            Return m_checked.Count
        End Function

        Public Function GetCheckedItem(ByVal index As Integer) As String
            Return m_checked(index)
        End Function

        Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
            MyBase.OnItemCheck(ice)
            m_checked.Remove(GetNameItem(ice.Index))
            If ice.NewValue = CheckState.Checked Then m_checked.Insert(0, GetNameItem(ice.Index))
            RaiseEvent CheckedItemsChanged()
            ' A tick that a handler took back, or set again after filling the list anew, stands.
            ice.NewValue = If(m_checked.Contains(GetNameItem(ice.Index)), CheckState.Checked, CheckState.Unchecked)
        End Sub
    End Class

End Namespace
