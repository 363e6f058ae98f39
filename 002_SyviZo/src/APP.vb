' Opens resources embedded in the running assembly, building each manifest name from the assembly
' name with spaces replaced by underscores.
Imports System.IO
Imports System.Reflection

Friend Class APP
	Private Shared m_Assembly As System.Reflection.Assembly = _
		System.Reflection.Assembly.GetExecutingAssembly()
	Private Shared m_AssemblyPath As String = _
		m_Assembly.GetName.Name.Replace(" ", "_")

	Public Shared Function GetResource(ByVal FileName As String) As _
		System.IO.Stream
		' For an assembly named "My App" and FileName "logo.png", this looks up "My_App.logo.png"
		' and returns Nothing when no resource matches.
		Return m_Assembly.GetManifestResourceStream(m_AssemblyPath & _
			"." & FileName)
	End Function

End Class
