' Stand-in for the editor's library KernelManageObject: the base class of every element's manage
' object, with the editor's default behaviour for each member an element may override.
Namespace KernelManageObject

    Public Class CLMManageObject
        ' The kernel object this manage object works on (a CLMObject).
        Public m_privateobjectwrp As Object
        ' The class the property grid shows for this element.
        Public m_netcomclass As Object
        Public IsVirtual As Boolean
        ' One element tab per element dllname, shared by all elements of that type.
        Public Shared m_tabelems As New Hashtable

        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
        End Sub

        Public Overridable ReadOnly Property ObjectName() As String
            Get
                Return CType(m_privateobjectwrp, LMHypKernelWrp11.CLMObject).objectname
            End Get
        End Property

        Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function SetPageMarkerTag() As String
            Return ""
        End Function

        Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function Modify() As Boolean
            Return False
        End Function

        Public Overridable Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            fio.WriteString(strCSSObj & "#" & userid & " {" & strCSSFrame & "position:absolute; left:" & x & "px; top:" & y & "px; width:" & w & "px; height:" & h & "px; z-index:" & zindex & "; visibility:" & IIf(visible, "visible", "hidden") & ";}")
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
            fio.WriteString(strFrameStart & "<div id=""" & userid & """ title=""" & alt & """ tabindex=""" & tab & """>" & strFrameEnd)
            Return True
        End Function

        Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
            Return True
        End Function

        Public Overridable Function GetPresetName() As String
            Return ""
        End Function

        Public Overridable Function GetPropertyClass() As Object
            Return m_netcomclass
        End Function

        Public Overridable Sub ShowTabElement(ByVal tab As TabPage)
        End Sub

        Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
        End Sub

        Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
            w = 100
            h = 100
        End Sub

        Public Overridable Function WantLink() As Integer
            Return 1
        End Function

        Public Overridable Function WantDefaultMouseEvents() As Boolean
            Return True
        End Function

        Public Overridable Function WantDefaultVisualActions() As Boolean
            Return True
        End Function

        Public Overridable Function WantDefaultControlBarActions() As Boolean
            Return True
        End Function

        Public Overridable Sub SetTabPosition(ByVal tab As Object)
        End Sub
    End Class

End Namespace
