' Stand-in for the members of Microsoft.VisualBasic.Compatibility.VB6 that the program uses
' (the real library is Windows-only). Screen units: 15 twips per pixel (96 dpi).
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum FormShowConstants
        Modeless = 0
        Modal = 1
    End Enum

    Public Module Support
        ''' <summary>
        ''' The library reads the display's actual resolution for these conversions, so results from
        ''' this stub differ from it on screens that are not 96 dpi.
        ''' </summary>
        Private Const TwipsPerPixel As Double = 15

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixel
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixel
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixel
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixel
        End Function

        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = FormShowConstants.Modal Then
                Form.ShowDialog(OwnerForm)
            Else
                Form.Show(OwnerForm)
            End If
        End Sub
    End Module

    Public Class FixedLengthString
        Private m_Value As String
        Private ReadOnly m_Length As Integer

        Public Sub New(ByVal MaxChars As Integer)
            m_Length = MaxChars
            m_Value = New String(ChrW(0), MaxChars)
        End Sub

        ' Always MaxChars long: longer text is cut, shorter is padded with spaces.
        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                m_Value = If(value.Length >= m_Length, value.Substring(0, m_Length), value.PadRight(m_Length))
            End Set
        End Property
    End Class

    Public Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_Items As New Dictionary(Of Short, T)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        ''' <summary>
        ''' This only stores the control under its index. The library's control arrays also hook
        ''' each control's events so the array can raise them with the index, which this stub does
        ''' not do.
        ''' </summary>
        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            m_Items(Index) = o
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return m_Items(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

End Namespace
