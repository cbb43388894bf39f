Imports System.Reflection

Public Class AssemblyInfo
    ' Class to provide assembly information

    Dim myType As Type

    Public Sub New()
        ' Anchored to the main form's type so every property reports the assembly that holds it,
        ' not whichever assembly calls this class.
        myType = GetType(frmDBConverter)
    End Sub

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName().FullName
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Dim myAttributes() As Object
            Dim myCopyrightAttribute As AssemblyCopyrightAttribute

            myAttributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
            ' The assembly must declare this attribute. With none, the array is empty and reading
            ' element 0 throws, so the about screen fails.
            myCopyrightAttribute = CType(myAttributes(0), AssemblyCopyrightAttribute)
            Return myCopyrightAttribute.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim myAttributes() As Object
            Dim myCompanyAttribute As AssemblyCompanyAttribute

            myAttributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)
            myCompanyAttribute = CType(myAttributes(0), AssemblyCompanyAttribute)
            Return myCompanyAttribute.Company
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Dim myAttributes() As Object
            Dim myDescriptionAttribute As AssemblyDescriptionAttribute

            myAttributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), False)
            myDescriptionAttribute = CType(myAttributes(0), AssemblyDescriptionAttribute)
            Return myDescriptionAttribute.Description
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Dim myAttributes() As Object
            Dim myProductAttribute As AssemblyProductAttribute

            myAttributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
            myProductAttribute = CType(myAttributes(0), AssemblyProductAttribute)
            Return myProductAttribute.Product
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim myAttributes() As Object
            Dim myTitleAttribute As AssemblyTitleAttribute

            myAttributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)
            myTitleAttribute = CType(myAttributes(0), AssemblyTitleAttribute)
            Return myTitleAttribute.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version.ToString()
        End Get
    End Property


End Class
