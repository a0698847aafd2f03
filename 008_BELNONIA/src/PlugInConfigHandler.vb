' Reads a configuration section in which each child element names a plug-in class and an assembly
' file, and returns a list of PlugInProxy objects for the matching classes. Create passes each
' child node to LoadPlugIn, which adds its results to the list they share. LoadPlugIn loads the
' assembly from the startup folder and uses GetResName to look for an embedded icon. A failing
' node is traced and skipped, and the remaining nodes are still processed.
Imports SellaVia.Common
Imports System.Configuration
Imports System.Xml
Imports SellaVia.XML
Imports System.Drawing
Imports System.IO

''' <summary>
''' Definiert Ladeanweisungen für PlugIns der SellaVia-Anwendung
''' </summary>
Public Class PlugInConfigHandler
    Implements IConfigurationSectionHandler

    ''' <summary>
    ''' Counter shared by every LoadPlugIn call on this handler instance; it is incremented before
    ''' use, so the first proxy gets id "1".
    ''' </summary>
    Dim ID As Integer = 0

    Public Function Create(ByVal parent As Object, ByVal configContext As Object, ByVal section As System.Xml.XmlNode) As Object Implements System.Configuration.IConfigurationSectionHandler.Create
        Dim PlugInList As New List(Of PlugInProxy)
        For Each refNode As XmlNode In section.ChildNodes
            LoadPlugIn(refNode, PlugInList)
        Next
        Return PlugInList
    End Function

	Private Sub LoadPlugIn(ByVal refNode As XmlNode, ByVal PlugInList As List(Of PlugInProxy))
		Dim sTypeName As String = String.Empty
		Try

			sTypeName = GetAttributes(Of String)(refNode, "type", "")

			Dim sAssemblyName As String = GetAttributes(Of String)(refNode, "assembly", "")
			Dim isAutoInstance As Boolean = GetAttributes(Of Boolean)(refNode, "AutoInstance", False)

			sAssemblyName = sAssemblyName.Trim()
			' Adds a leading backslash unless one is present, e.g. "Plugins\A.dll" becomes
			' "\Plugins\A.dll", so appending it to StartupPath gives a path below the startup
			' folder.
			If sAssemblyName.IndexOf("\"c) <> 0 Then
				sAssemblyName = "\" & sAssemblyName
			End If

			Dim sPath As String = System.Windows.Forms.Application.StartupPath &
								  sAssemblyName
			' A missing file is skipped with no trace entry.
			If (Not File.Exists(sPath)) Then
				Exit Sub
			End If

			Dim asmbl As Reflection.Assembly = Reflection.Assembly.LoadFrom(sPath)
            ' A type is taken only if it is a class, implements IPlugIn (looked up by interface
            ' name) and has exactly the configured simple name, so classes in different namespaces
            ' can each produce a proxy.
            For Each t As Type In asmbl.GetTypes
                If (t.IsClass AndAlso
                    (Not (t.GetInterface(GetType(IPlugIn).Name)) Is Nothing) AndAlso
                     t.Name = sTypeName) Then
                    Dim attribs() As Object = t.GetCustomAttributes(GetType(PlugInNameAttribute), False)
                    Dim sName As String = t.Name
                    ' Without a PlugInNameAttribute, the class name is used as the display name.
                    If (attribs.Length > 0) Then
                        sName = CType(attribs(0), PlugInNameAttribute).Name
                    End If
                    ID += 1
                    ' Matches whole trailing name segments: "Editor.ico" does not match
                    ' "MyEditor.ico".
                    Dim ResIconName As String = GetResName(asmbl, String.Format("{0}.{1}", sTypeName, "ico"))
                    If ResIconName.Length > 0 Then

                        Dim ico As Image = Image.FromStream(asmbl.GetManifestResourceStream(ResIconName))
                        PlugInList.Add(New PlugInProxy(ID.ToString, sName, t, isAutoInstance, ico))

                    Else
                        PlugInList.Add(New PlugInProxy(ID.ToString, sName, t, isAutoInstance, Nothing))
                    End If
				End If
			Next
		Catch ex As Exception
			' Any load, reflection or icon error is only traced, and proxies already added for
			' this node stay in the list.
			Try
				Trace.WriteLine(String.Format("{0}: {1}", sTypeName, ex.Message), "LoadPlugIn")
			Catch
			End Try
		End Try
	End Sub

	''' <summary>
	''' Uses an ordinal, case-sensitive comparison and returns the first resource name that matches,
	''' or an empty string when none does.
	''' </summary>
	Private Function GetResName(ByVal asmbl As Reflection.Assembly, ByVal SearchIconResString As String) As String
		Dim sRes() As String = asmbl.GetManifestResourceNames

		For i As Integer = 0 To sRes.Length - 1
			If sRes(i) = SearchIconResString OrElse sRes(i).EndsWith("." & SearchIconResString, StringComparison.Ordinal) Then
				Return sRes(i)
			End If
		Next
		Return String.Empty
	End Function

End Class
