' LINQ to SQL context for the Detail database that exposes the client, invoice and delivery tables
' queried by cPrintFactClient. Every constructor except the two that take a mappingSource argument
' shares one static AttributeMappingSource, so the mappings come from attributes on the entity
' classes.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Database(Name:="Detail")>
Public Class dcGenFactDataContext
    Inherits DataContext

    Private Shared mappingSource As MappingSource = New AttributeMappingSource()

    ''' <summary>
    ''' Takes its connection string from the application settings.
    ''' </summary>
    Public Sub New()
        MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    ''' <summary>
    ''' Each query on these tables runs against the database when it is enumerated.
    ''' </summary>
    Public ReadOnly Property FournMags() As Table(Of FournMag)
        Get
            Return Me.GetTable(Of FournMag)()
        End Get
    End Property

    Public ReadOnly Property FactureAvoir() As Table(Of FactureAvoir)
        Get
            Return Me.GetTable(Of FactureAvoir)()
        End Get
    End Property

    Public ReadOnly Property LivraisonRetour() As Table(Of LivraisonRetour)
        Get
            Return Me.GetTable(Of LivraisonRetour)()
        End Get
    End Property
End Class
