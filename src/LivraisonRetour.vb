' Maps each row of the dbo.LivraisonRetour table to an object for LINQ to SQL, with change events
' raised by the column setters only on real changes. Three foreign keys are paired with entity
' references: idFact with FactureAvoir, StoreId with FournMag, and idFourn with FournMag1. The
' last two point at the same FournMag type through different collections. Setting a reference
' removes this row from the old parent's collection, adds it to the new one and writes the key
' field directly. Once a reference has been loaded or assigned, changing the raw key throws
' ForeignKeyReferenceAlreadyHasValueException instead, so the reference and its key cannot
' disagree.
Imports slNet
Imports slBase
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.LivraisonRetour")>
Public Class LivraisonRetour
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _id As Integer
    Private _Kind As Byte
    Private _StoreId As Integer
    Private _idFourn As Nullable(Of Integer)
    Private _numero As String
    Private _dateLivr As Date
    Private _remise As Nullable(Of Decimal)
    Private _pointe As Nullable(Of Byte)
    Private _comRetro As Nullable(Of Decimal)
    Private _idFact As Nullable(Of Integer)
    Private _OrderId As Nullable(Of Integer)
    Private _Notes As String
    Private _totAtypique As Nullable(Of Decimal)
    Private _tempo As Boolean
    Private _etatChange As Nullable(Of Byte)
    Private _idZoneTransport As Nullable(Of Integer)
    Private _idMouvementEntrepot As Nullable(Of Integer)
    Private _idLivraisonGroupe As Nullable(Of Integer)
    Private _trackingNumber As String
    ''' <summary>
    ''' Each EntityRef records whether its entity has been loaded or assigned, and that flag, not
    ''' whether the entity is Nothing, decides both when the key setters throw and when the
    ''' reference setters do their work.
    ''' </summary>
    Private _FactureAvoir As EntityRef(Of FactureAvoir)
    Private _FournMag As EntityRef(Of FournMag)
    Private _FournMag1 As EntityRef(Of FournMag)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' EntityRef is a structure, so these lines give each reference its default state, with no
        ' entity and HasLoadedOrAssignedValue False, which leaves the keys freely settable until a
        ' reference is assigned or loaded.
        Me._FactureAvoir = CType(Nothing, EntityRef(Of FactureAvoir))
        Me._FournMag = CType(Nothing, EntityRef(Of FournMag))
        Me._FournMag1 = CType(Nothing, EntityRef(Of FournMag))
    End Sub

    ''' <summary>
    ''' The database generates this identity value on insert, and AutoSync.OnInsert copies it back
    ''' into _id afterwards.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            If ((Me._id = value) = False) Then
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in the column named type; the events report Kind.
    ''' </summary>
    <Column(Name:="type", Storage:="_Kind", DbType:="TinyInt NOT NULL")>
    Public Property Kind() As Byte
        Get
            Return Me._Kind
        End Get
        Set(ByVal value As Byte)
            If ((Me._Kind = value) = False) Then
                Me.SendPropertyChanging()
                Me._Kind = value
                Me.SendPropertyChanged("Kind")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in the column idMag; it is the key behind the FournMag reference.
    ''' </summary>
    <Column(Name:="idMag", Storage:="_StoreId", DbType:="Int NOT NULL")>
    Public Property StoreId() As Integer
        Get
            Return Me._StoreId
        End Get
        Set(ByVal value As Integer)
            If ((Me._StoreId = value) = False) Then
                ' Once FournMag is loaded or assigned, this key may change only through that
                ' property. For example, with FournMag holding a row whose id is 5, writing 5
                ' passes because the comparison above finds no change, but writing 6 throws.
                If Me._FournMag.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._StoreId = value
                Me.SendPropertyChanged("StoreId")
            End If
        End Set
    End Property

    <Column(Storage:="_idFourn", DbType:="Int")>
    Public Property idFourn() As Nullable(Of Integer)
        Get
            Return Me._idFourn
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._idFourn.Equals(value) = False) Then
                ' The same guard for idFourn, tied to FournMag1 rather than FournMag.
                If Me._FournMag1.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idFourn = value
                Me.SendPropertyChanged("idFourn")
            End If
        End Set
    End Property

    <Column(Storage:="_numero", DbType:="VarChar(50)")>
    Public Property numero() As String
        Get
            Return Me._numero
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._numero, value) = False) Then
                Me.SendPropertyChanging()
                Me._numero = value
                Me.SendPropertyChanged("numero")
            End If
        End Set
    End Property

    <Column(Storage:="_dateLivr", DbType:="DateTime NOT NULL")>
    Public Property dateLivr() As Date
        Get
            Return Me._dateLivr
        End Get
        Set(ByVal value As Date)
            If ((Me._dateLivr = value) = False) Then
                Me.SendPropertyChanging()
                Me._dateLivr = value
                Me.SendPropertyChanged("dateLivr")
            End If
        End Set
    End Property

    <Column(Storage:="_remise", DbType:="Decimal(5,2)")>
    Public Property remise() As Nullable(Of Decimal)
        Get
            Return Me._remise
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._remise.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._remise = value
                Me.SendPropertyChanged("remise")
            End If
        End Set
    End Property

    <Column(Storage:="_pointe", DbType:="TinyInt")>
    Public Property pointe() As Nullable(Of Byte)
        Get
            Return Me._pointe
        End Get
        Set(ByVal value As Nullable(Of Byte))
            ' Nothing and 0 are distinct values for pointe, so switching between them raises both
            ' events.
            If (Me._pointe.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._pointe = value
                Me.SendPropertyChanged("pointe")
            End If
        End Set
    End Property

    <Column(Storage:="_comRetro", DbType:="Decimal(5,2)")>
    Public Property comRetro() As Nullable(Of Decimal)
        Get
            Return Me._comRetro
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._comRetro.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._comRetro = value
                Me.SendPropertyChanged("comRetro")
            End If
        End Set
    End Property

    <Column(Storage:="_idFact", DbType:="Int")>
    Public Property idFact() As Nullable(Of Integer)
        Get
            Return Me._idFact
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._idFact.Equals(value) = False) Then
                ' After the FactureAvoir property has been set, even to Nothing, idFact can change
                ' only through that property.
                If Me._FactureAvoir.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging()
                Me._idFact = value
                Me.SendPropertyChanged("idFact")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in the column idCom; unlike the three keys above, it has no reference property and no
    ''' guard, so it can be set at any time.
    ''' </summary>
    <Column(Name:="idCom", Storage:="_OrderId", DbType:="Int")>
    Public Property OrderId() As Nullable(Of Integer)
        Get
            Return Me._OrderId
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._OrderId.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._OrderId = value
                Me.SendPropertyChanged("OrderId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in the column obs; the events report Notes.
    ''' </summary>
    <Column(Name:="obs", Storage:="_Notes", DbType:="VarChar(300)")>
    Public Property Notes() As String
        Get
            Return Me._Notes
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Notes, value) = False) Then
                Me.SendPropertyChanging()
                Me._Notes = value
                Me.SendPropertyChanged("Notes")
            End If
        End Set
    End Property

    <Column(Storage:="_totAtypique", DbType:="Decimal(19,2)")>
    Public Property totAtypique() As Nullable(Of Decimal)
        Get
            Return Me._totAtypique
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._totAtypique.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._totAtypique = value
                Me.SendPropertyChanged("totAtypique")
            End If
        End Set
    End Property

    <Column(Storage:="_tempo", DbType:="Bit NOT NULL")>
    Public Property tempo() As Boolean
        Get
            Return Me._tempo
        End Get
        Set(ByVal value As Boolean)
            If ((Me._tempo = value) = False) Then
                Me.SendPropertyChanging()
                Me._tempo = value
                Me.SendPropertyChanged("tempo")
            End If
        End Set
    End Property

    <Column(Storage:="_etatChange", DbType:="TinyInt")>
    Public Property etatChange() As Nullable(Of Byte)
        Get
            Return Me._etatChange
        End Get
        Set(ByVal value As Nullable(Of Byte))
            If (Me._etatChange.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._etatChange = value
                Me.SendPropertyChanged("etatChange")
            End If
        End Set
    End Property

    <Column(Storage:="_idZoneTransport", DbType:="Int")>
    Public Property idZoneTransport() As Nullable(Of Integer)
        Get
            Return Me._idZoneTransport
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' idZoneTransport, idMouvementEntrepot and idLivraisonGroupe are plain nullable
            ' integers here, with no reference property or guard.
            If (Me._idZoneTransport.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._idZoneTransport = value
                Me.SendPropertyChanged("idZoneTransport")
            End If
        End Set
    End Property

    <Column(Storage:="_idMouvementEntrepot", DbType:="Int")>
    Public Property idMouvementEntrepot() As Nullable(Of Integer)
        Get
            Return Me._idMouvementEntrepot
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._idMouvementEntrepot.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._idMouvementEntrepot = value
                Me.SendPropertyChanged("idMouvementEntrepot")
            End If
        End Set
    End Property

    <Column(Storage:="_idLivraisonGroupe", DbType:="Int")>
    Public Property idLivraisonGroupe() As Nullable(Of Integer)
        Get
            Return Me._idLivraisonGroupe
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If (Me._idLivraisonGroupe.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._idLivraisonGroupe = value
                Me.SendPropertyChanged("idLivraisonGroupe")
            End If
        End Set
    End Property

    <Column(Storage:="_trackingNumber", DbType:="VarChar(50)")>
    Public Property trackingNumber() As String
        Get
            Return Me._trackingNumber
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._trackingNumber, value) = False) Then
                Me.SendPropertyChanging()
                Me._trackingNumber = value
                Me.SendPropertyChanged("trackingNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsForeignKey marks this side as holding the key: idFact here matches id on FactureAvoir, the
    ''' counterpart of the EntitySet declared there.
    ''' </summary>
    <Association(Name:="FactureAvoir_LivraisonRetour", Storage:="_FactureAvoir", ThisKey:="idFact", OtherKey:="id", IsForeignKey:=True)>
    Public Property FactureAvoir() As FactureAvoir
        Get
            Return Me._FactureAvoir.Entity
        End Get
        Set(ByVal value As FactureAvoir)
            Dim previousValue As FactureAvoir = Me._FactureAvoir.Entity
            ' The second test lets the first assignment run even when the value equals the current
            ' one. On a fresh object, setting Nothing still enters, marks the reference as
            ' assigned and empties _idFact, after which the idFact setter rejects changes.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._FactureAvoir.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    ' The reference is cleared before Remove because Remove runs the old parent's
                    ' detach callback, which sets this property to Nothing again. That nested call
                    ' finds Nothing equal to Nothing with the flag already set, so it does nothing
                    ' instead of repeating the removal.
                    Me._FactureAvoir.Entity = Nothing
                    previousValue.LivraisonRetour.Remove(Me)
                End If
                ' The new reference is stored before Add for the same reason: the attach callback
                ' sets this property to value, and the nested call sees an equal, already assigned
                ' reference and returns.
                Me._FactureAvoir.Entity = value
                If ((value Is Nothing) = False) Then
                    value.LivraisonRetour.Add(Me)
                    ' The key field is written directly, skipping the idFact guard and raising no
                    ' idFact events. It takes the parent's id as it stands now, which is 0 for a
                    ' parent not yet inserted.
                    Me._idFact = New Nullable(Of Integer)(value.id)
                Else
                    ' With Nothing as the parent, idFact becomes an empty Nullable, which is saved
                    ' as NULL.
                    Me._idFact = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("FactureAvoir")
            End If
        End Set
    End Property

    <Association(Name:="FournMag_LivraisonRetour", Storage:="_FournMag", ThisKey:="StoreId", OtherKey:="id", IsForeignKey:=True)>
    Public Property FournMag() As FournMag
        Get
            Return Me._FournMag.Entity
        End Get
        Set(ByVal value As FournMag)
            Dim previousValue As FournMag = Me._FournMag.Entity
            ' The same entry test as FactureAvoir: it runs on a real change or on the first
            ' assignment of this reference.
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._FournMag.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._FournMag.Entity = Nothing
                    previousValue.LivraisonRetour.Remove(Me)
                End If
                Me._FournMag.Entity = value
                If ((value Is Nothing) = False) Then
                    value.LivraisonRetour.Add(Me)
                    Me._StoreId = value.id
                Else
                    ' StoreId is a non-nullable Integer, so clearing FournMag sets it to 0, the
                    ' Integer default, rather than keeping the previous id.
                    Me._StoreId = CType(Nothing, Integer)
                End If
                Me.SendPropertyChanged("FournMag")
            End If
        End Set
    End Property

    <Association(Name:="FournMag_LivraisonRetour1", Storage:="_FournMag1", ThisKey:="idFourn", OtherKey:="id", IsForeignKey:=True)>
    Public Property FournMag1() As FournMag
        Get
            Return Me._FournMag1.Entity
        End Get
        Set(ByVal value As FournMag)
            Dim previousValue As FournMag = Me._FournMag1.Entity
            If ((Object.Equals(previousValue, value) = False) OrElse (Me._FournMag1.HasLoadedOrAssignedValue = False)) Then
                Me.SendPropertyChanging()
                If ((previousValue Is Nothing) = False) Then
                    Me._FournMag1.Entity = Nothing
                    ' FournMag1 works through FournMag's LivraisonRetour1 collection, separate
                    ' from the LivraisonRetour collection used by FournMag, so the two links are
                    ' kept apart even when both point at the same FournMag.
                    previousValue.LivraisonRetour1.Remove(Me)
                End If
                Me._FournMag1.Entity = value
                If ((value Is Nothing) = False) Then
                    value.LivraisonRetour1.Add(Me)
                    ' idFourn is written directly, skipping its guard, just as idFact is for
                    ' FactureAvoir.
                    Me._idFourn = New Nullable(Of Integer)(value.id)
                Else
                    Me._idFourn = New Nullable(Of Integer)()
                End If
                Me.SendPropertyChanged("FournMag1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised only when a handler is attached, always with the shared nameless args, so listeners
    ''' learn that something changed but not which property.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Reports property names such as StoreId or FournMag1, not column names such as idMag.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
