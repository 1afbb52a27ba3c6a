' Holds the warehouse demo's tag data types. TagAssociation pairs a tag UID with display text and
' images, and has private helpers that convert hex strings to byte arrays and back.
' Hexadecimal.Parse checks that a string holds only hex digits. TagInfo wraps an LLRP tag read and
' exposes its EPC as text.
Imports System.Data.SqlServerCe
Imports System.Drawing

Namespace Warehouse_Demo
Public Class TagAssociation
    ''' <summary>Length in hex digits of a 96-bit EPC (SGTIN-96) read as a tag UID.</summary>
    Public Const SGTIN96_EPC_LEN As Integer = 24
    ''' <summary>Length in hex digits of a 96-bit TID read as a tag UID.</summary>
    Public Const SGTIN96_TID_LEN As Integer = 24

    Public TagUID As String
    Public Description As String

    Public TagImage As Image = Nothing

    Public TagImageSelected As Image = Nothing

    Public CardDescription As String = Nothing

    Public LastSeen As DateTime

    Sub New() 'Default constructor
    End Sub

    ''' <summary>
    ''' Images are reference types, so the copy shares them with the source.
    ''' </summary>
    Sub New(ByVal NewTagAssocation As TagAssociation) 'Copy constructor
        TagUID = NewTagAssocation.TagUID
        Description = NewTagAssocation.Description
        TagImage = NewTagAssocation.TagImage
        TagImageSelected = NewTagAssocation.TagImageSelected
        CardDescription = NewTagAssocation.CardDescription
    End Sub

    ''' <summary>
    ''' Reads two hex digits per byte, so "0A1f" gives {&amp;H0A, &amp;H1F}. It returns Nothing for
    ''' a null or odd-length string. An empty string gives a zero-length array, and a non-hex pair
    ''' makes Convert.ToByte throw.
    ''' </summary>
    Private Shared Function TemplateToBytes(ByVal Template As String) As Byte()

        Dim Bytes() As Byte = Nothing

        If Template Is Nothing = True Then
            Return Nothing
        End If

        'Check the length of the template string
        If ((Template.Length Mod 2) <> 0) = True Then
            Return Nothing
        End If

        ReDim Bytes(CInt(Template.Length / 2) - 1)

        For I As Integer = 0 To CInt(Template.Length / 2) - 1
            Bytes(I) = Convert.ToByte(Template.Substring(I * 2, 2), 16)
        Next

        Return Bytes
    End Function

    ''' <summary>
    ''' Writes each byte as two lowercase digits, so {&amp;H0A, &amp;H1F} gives "0a1f". A null array
    ''' gives Nothing and an empty array gives "".
    ''' </summary>
    Private Shared Function BytesToTemplate(ByVal Bytes() As Byte) As String
        Dim Template As String = Nothing
        If Bytes Is Nothing = True Then
            Return Nothing
        End If

        If Bytes.Length = 0 Then
            Return ""
        End If

        For Each B As Byte In Bytes
            Template += B.ToString("x2")
        Next

        Return Template
    End Function

End Class

Public Class Hexadecimal
    Public Shared Function Parse(ByVal S As String) As Hexadecimal

        ' Every "0x" is removed, not just a leading one.
        S = S.Replace("0x", "")
        For X As Integer = 0 To S.Length - 1
            Select Case Char.ToLower(S.Chars(X))
                Case "0"c To "9"c
                Case "a"c To "f"c
                Case Else
                    Return Nothing
            End Select
        Next


        Return New Hexadecimal

    End Function
End Class

Public Class TagInfo

    Public UHFTag As LLRPControl.TagActivity = Nothing
    Public IsValid As Boolean
    Public ReadOnly Property TagUID() As String
        Get
            Return UHFTag.EPCTag.ToString()
        End Get
    End Property

    Public ReadOnly Property TagData() As String
        Get
            Return UHFTag.EPCTag.ToString()
        End Get
    End Property

    Public Sub New(ByVal UHFTag As LLRPControl.TagActivity)
        Me.UHFTag = UHFTag
        ' IsValid is copied once here, so later changes to the read are not seen.
        IsValid = UHFTag.IsValid
    End Sub



End Class
End Namespace
