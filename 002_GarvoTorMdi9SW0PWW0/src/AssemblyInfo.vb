Imports System.Reflection

Public Class AssemblyInfo
    Private myType As Type

    Public Sub New()
        MyBase.New()
        Me.myType = GetType(FrmMain)
    End Sub

    Public ReadOnly Property AsmName() As String
        Get
            Return Me.myType.Assembly.GetName.Name.ToString()
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return Me.myType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return Me.myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
            Dim ct As AssemblyCopyrightAttribute = CType(attributes(0), AssemblyCopyrightAttribute)
            Return ct.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)
            Dim ct As AssemblyCompanyAttribute = CType(attributes(0), AssemblyCompanyAttribute)
            Return ct.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), False)
            Dim ct As AssemblyDescriptionAttribute = CType(attributes(0), AssemblyDescriptionAttribute)
            Return ct.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
            Dim ct As AssemblyProductAttribute = CType(attributes(0), AssemblyProductAttribute)
            Return ct.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim attributes() As Object = Me.myType.Assembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)
            Dim ct As AssemblyTitleAttribute = CType(attributes(0), AssemblyTitleAttribute)
            Return ct.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return Me.myType.Assembly.GetName.Version.ToString()
        End Get
    End Property

End Class
