Imports System.ComponentModel
''' <summary>
''' Only classes can carry this attribute, and because AllowMultiple keeps its default of False, a
''' class carries it at most once.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Public Class SecuredAttribute
    Inherits Attribute

    Private mGetSecurityInfoMethodName As String
    Private mSecuredObjectID As String
    Private mSecuredObjectName As String

    ''' <summary>
    ''' The constructor takes name, ID and method name, in that order. This differs from the order
    ''' of the field declarations, so positional arguments must follow this signature.
    ''' </summary>
    Public Sub New(ByVal pSecuredObjectName As String, ByVal pSecuredObjectID As String, ByVal pGetSecurityInfoMethodName As String)
        MyBase.New
        mSecuredObjectName = pSecuredObjectName
        mSecuredObjectID = pSecuredObjectID
        mGetSecurityInfoMethodName = pGetSecurityInfoMethodName

    End Sub

    ''' <summary>
    ''' Holds a method name as plain text. No method is looked up or called here.
    ''' </summary>
    Public ReadOnly Property GetSecurityInfoMethodName() As String
        Get
            Return mGetSecurityInfoMethodName
        End Get
    End Property

    Public ReadOnly Property SecuredObjectID() As String
        Get
            Return mSecuredObjectID
        End Get
    End Property

    Public ReadOnly Property SecuredObjectName() As String
        Get
            Return mSecuredObjectName
        End Get
    End Property

End Class

''' <summary>
''' The three positional arguments map to SecuredObjectName, SecuredObjectID and
''' GetSecurityInfoMethodName.
''' </summary>
<Secured("Classe per fare cose", "Class1", "GetSecurityInfo")>
Public Class ClassTestSecurity


End Class


''' <summary>
''' Holds one secured part's ID, an index, a name, a description and a right typed as
''' enSecurityRight.
''' </summary>
Public Class SecurityInfo

    Private mID As String
    Private mIndex As Integer
    Private mSecuredPartName As String
    Private mSecuredPartDescription As String
    Private mSecuredPartRight As enSecurityRight

End Class
