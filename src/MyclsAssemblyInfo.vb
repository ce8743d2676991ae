Imports System.Reflection

''' <summary>
''' The program's title, version and maker, read from the assembly attributes that the .vbproj sets.
''' </summary>
Public Class MyclsAssemblyInfo
    Private Asm As [Assembly] = [Assembly].GetExecutingAssembly

    Private Function Attr(Of T As Attribute)() As T
        Return CType(Attribute.GetCustomAttribute(Asm, GetType(T)), T)
    End Function

    Public ReadOnly Property Title() As String
        Get
            Return Attr(Of AssemblyTitleAttribute)().Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return Asm.GetName.Version.ToString
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Attr(Of AssemblyDescriptionAttribute)().Description
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Return Attr(Of AssemblyCopyrightAttribute)().Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Return Attr(Of AssemblyCompanyAttribute)().Company
        End Get
    End Property

    ''' <summary>
    ''' The purchase page, set as the AssemblyMetadata item "BuyNowLink" in the .vbproj.
    ''' </summary>
    Public ReadOnly Property BuyNowLink() As String
        Get
            For Each Meta As AssemblyMetadataAttribute In Asm.GetCustomAttributes(GetType(AssemblyMetadataAttribute), False)
                If Meta.Key = "BuyNowLink" Then Return Meta.Value
            Next
            Return ""
        End Get
    End Property
End Class
