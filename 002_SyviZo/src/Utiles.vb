Option Strict Off
Option Explicit On 

Imports Microsoft.VisualBasic.Compatibility

Module Utiles
	''------------------------------------------------------------------------------------------------
	'General functions
	''------------------------------------------------------------------------------------------------

	''INI file functions...

	''Declared GetPrivateProfileString and WritePrivateProfilestring APIs.
	Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

	''' <summary>
	''' Set by writeINI; errorWdesc is not cleared on success, so read it only while errorW is True.
	''' </summary>
	Public errorW As Boolean = False
	Public errorWdesc As String = ""

	''' <summary>
	''' Returns sDefault when the section or key is missing; with a 255-character buffer, longer
	''' values come back cut to 254 characters.
	''' </summary>
	Public Function sGetINI(ByRef sINIFile As String, ByRef sSection As String, ByRef sKey As String, ByRef sDefault As String) As String
		'To get variables or settings from an INI file, pass in the
		'name of the INI file, the desired SECTION name, the desired
		'KEY value, and the default value in case there is no match.

		'Set buffer space to 256 characters, not counting the NULL on the end.
		Dim sReturnedString As New VB6.FixedLengthString(256)
		' Short is enough because the count never exceeds the 255 passed as buffer size.
		Dim lCharsCopied As Short

		'Blank out the return string.
		sReturnedString.Value = Space(256)

		'Read the key from the INI file.
		lCharsCopied = GetPrivateProfileString(sSection, sKey, sDefault, sReturnedString.Value, 255, sINIFile)

		'Copy the string out of the returned string.
		sGetINI = Left(sReturnedString.Value, lCharsCopied)
	End Function

	Public Sub writeINI(ByRef sINIFile As String, ByRef sSection As String, ByRef sKey As String, ByRef sValue As String)
		'Pass in the name of the INI file, the desired SECTION, the KEY
		'to save or retrieve, and the VALUE.
		Dim lResult As Short
		Dim sTempString As String

		errorW = False

		'Save a temporary copy.
		sTempString = sValue

		'Since VALUES can only be a single line, replace vbCr or vbLf
		'with a Space character.
		For lResult = 1 To Len(sTempString)
			' Assigning to Mid replaces just that one character, so the string keeps its length.
			If Mid(sTempString, lResult, 1) = Chr(13) Or Mid(sTempString, lResult, 1) = Chr(10) Then Mid(sTempString, lResult) = " "
		Next lResult

		'Insert the information into the INI file.
		lResult = WritePrivateProfileString(sSection, sKey, sTempString, sINIFile)

		' The API returns zero when the write fails.
		If lResult < 1 Then
			errorW = True
			errorWdesc = "Archivo:" & sINIFile
		Else
			errorW = False
		End If
	End Sub

	Public Sub InitProgram()
		Dim sPuerto, sPBX, sIPints As String
		sINIFile = My.Application.Info.DirectoryPath & "\ProgCallavia.INI"

		sPuerto = sGetINI(sINIFile, "Settings", "Puerto", "?")

		' "?" doubles as the missing marker, so a stored "?" is also replaced by the default.
		If sPuerto = "?" Then
            writeINI(sINIFile, "Settings", "Puerto", "1")
            Num_puerto = 1
        Else
            ' Val reads only the leading number, e.g. "3x" gives 3 and text gives 0; above 32767,
            ' CShort throws.
            Num_puerto = CShort(Val(sPuerto))
        End If

		sPBX = sGetINI(sINIFile, "Settings", "PBX", "?")

		If sPBX = "?" Then
            writeINI(sINIFile, "Settings", "PBX", "1")
            Num_PBX = 1
        Else
            Num_PBX = CShort(Val(sPBX))
            ' Also catches non-numeric text, which Val turns into 0.
            If Num_PBX <= 0 Then
                ' Existe PBX, pero su valor no es válido
                ' restituye un valor correcto
                writeINI(sINIFile, "Settings", "PBX", "1")
                Num_PBX = 1
                MessageBox.Show("La configuración de la central en el archivo SyviZo.INI no es válida." & vbNewLine & "PBX debe ser un número positivo distinto de cero." & vbNewLine & _
                                "Adopta configuración por defecto." & vbNewLine & _
                                "Seleccione la central correcta.", "Error de configuración", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

		sIPints = sGetINI(sINIFile, "Settings", "IPints", "?")

		If sIPints = "?" Then
            writeINI(sINIFile, "Settings", "IPints", "0")
            IPints = 0
        Else
            IPints = CShort(Val(sIPints))
        End If

        clsPBX.setPortParameters(Num_puerto)
		clsPBX.setPbxID(Num_PBX)

	End Sub
End Module
