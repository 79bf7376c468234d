' Maps each row of the dbo.FactureAvoir table to an object that LINQ to SQL can query, track and
' save. Each column property compares the incoming value with its backing field. Only on a real
' change does it raise PropertyChanging before the write and PropertyChanged, with the property
' name, after it, so a listening change tracker can record the old state first. The
' LivraisonRetour rows whose idFact equals this id are held in an EntitySet. Its attach and detach
' callbacks point each child's FactureAvoir reference at this object or clear it, which keeps both
' ends of the link in step.
Imports slNet
Imports slBase
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' For properties with a Column attribute, LINQ to SQL reads and writes the private field named in
''' Storage directly, so loading a row from the database does not pass through the setters or raise
''' their events.
''' </summary>
<Table(Name:="dbo.FactureAvoir")>
Public Class FactureAvoir
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _id As Integer
    ''' <summary>
    ''' Kind, Status, Quantity, IsOverdue and IsSent are stored in columns with other names (type,
    ''' etat, qtt, ech, sent), set through the Name argument of their Column attributes, so SQL text
    ''' and LINQ queries use different names for the same data.
    ''' </summary>
    Private _Kind As Byte
    Private _numero As String
    Private _dateFact As Date
    Private _montant As Decimal
    Private _montantHT As Decimal
    Private _IsOverdue As Boolean
    Private _montantTVA1 As Decimal
    ''' <summary>
    ''' The second to fifth tax amounts are nullable to match their nullable Decimal(19,2) columns,
    ''' while montantTVA1 is a plain Decimal because its column is NOT NULL; a Nothing in these
    ''' fields is saved as NULL, not as zero.
    ''' </summary>
    Private _montantTVA2 As Nullable(Of Decimal)
    Private _montantTVA3 As Nullable(Of Decimal)
    Private _montantTVA4 As Nullable(Of Decimal)
    Private _montantTVA5 As Nullable(Of Decimal)
    Private _remise As Nullable(Of Decimal)
    Private _escompte As Nullable(Of Decimal)
    Private _taxePara As Nullable(Of Decimal)
    Private _transportHT As Nullable(Of Decimal)
    Private _transportTVA As Nullable(Of Decimal)
    Private _tvaFixe As Nullable(Of Boolean)
    Private _Status As Byte
    Private _Quantity As Decimal
    Private _mention As String
    Private _exported As Boolean
    Private _modeRegl As String
    Private _IsSent As Boolean
    Private _nbrRelances As Integer
    Private _dateDerniereRelance As Nullable(Of Date)
    ''' <summary>
    ''' Created once in the constructor and never swapped for another instance, because the
    ''' LivraisonRetour property setter only reassigns its contents.
    ''' </summary>
    Private _LivraisonRetour As EntitySet(Of LivraisonRetour)

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' One nameless args instance is shared by every object and every property, so raising
    ''' PropertyChanging allocates nothing, but listeners cannot learn from it which property is
    ''' about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
        ' Add on this set calls attach_LivraisonRetour and Remove calls detach_LivraisonRetour,
        ' which is how adding a child to the collection also sets that child's FactureAvoir
        ' reference and idFact.
        Me._LivraisonRetour = New EntitySet(Of LivraisonRetour)(AddressOf Me.attach_LivraisonRetour, AddressOf Me.detach_LivraisonRetour)
    End Sub

    ''' <summary>
    ''' The database fills this identity column on insert, and AutoSync.OnInsert copies the
    ''' generated value back into _id afterwards; until then it stays at the Integer default of 0,
    ''' which is also the idFact a child receives if it is linked before the insert.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)>
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            ' Comparing first means that assigning the id it already holds raises neither event.
            If ((Me._id = value) = False) Then
                Me.SendPropertyChanging()
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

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
    ''' The setter does not enforce the VarChar(10) length; a longer string is kept in memory as
    ''' given until the row is submitted.
    ''' </summary>
    <Column(Storage:="_numero", DbType:="VarChar(10)")>
    Public Property numero() As String
        Get
            Return Me._numero
        End Get
        Set(ByVal value As String)
            ' The two-argument String.Equals treats two Nothing values as equal and compares text
            ' ordinally and case-sensitively, so "A1" over "a1" counts as a change, as does text
            ' over Nothing.
            If (String.Equals(Me._numero, value) = False) Then
                Me.SendPropertyChanging()
                Me._numero = value
                Me.SendPropertyChanged("numero")
            End If
        End Set
    End Property

    <Column(Storage:="_dateFact", DbType:="DateTime NOT NULL")>
    Public Property dateFact() As Date
        Get
            Return Me._dateFact
        End Get
        Set(ByVal value As Date)
            ' Date equality compares ticks, so two values that differ only by a fraction of a
            ' second count as different here.
            If ((Me._dateFact = value) = False) Then
                Me.SendPropertyChanging()
                Me._dateFact = value
                Me.SendPropertyChanged("dateFact")
            End If
        End Set
    End Property

    <Column(Storage:="_montant", DbType:="Decimal(19,2) NOT NULL")>
    Public Property montant() As Decimal
        Get
            Return Me._montant
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality is numeric, so writing 12.50 over a stored 12.5 raises nothing,
            ' while 12.51 raises both events; extra decimal places are kept in memory until the
            ' Decimal(19,2) column receives them.
            If ((Me._montant = value) = False) Then
                Me.SendPropertyChanging()
                Me._montant = value
                Me.SendPropertyChanged("montant")
            End If
        End Set
    End Property

    <Column(Storage:="_montantHT", DbType:="Decimal(19,2) NOT NULL")>
    Public Property montantHT() As Decimal
        Get
            Return Me._montantHT
        End Get
        Set(ByVal value As Decimal)
            If ((Me._montantHT = value) = False) Then
                Me.SendPropertyChanging()
                Me._montantHT = value
                Me.SendPropertyChanged("montantHT")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value lives in the column ech, but both events report the property name IsOverdue.
    ''' </summary>
    <Column(Name:="ech", Storage:="_IsOverdue", DbType:="Bit NOT NULL")>
    Public Property IsOverdue() As Boolean
        Get
            Return Me._IsOverdue
        End Get
        Set(ByVal value As Boolean)
            If ((Me._IsOverdue = value) = False) Then
                Me.SendPropertyChanging()
                Me._IsOverdue = value
                Me.SendPropertyChanged("IsOverdue")
            End If
        End Set
    End Property

    <Column(Storage:="_montantTVA1", DbType:="Decimal(19,2) NOT NULL")>
    Public Property montantTVA1() As Decimal
        Get
            Return Me._montantTVA1
        End Get
        Set(ByVal value As Decimal)
            If ((Me._montantTVA1 = value) = False) Then
                Me.SendPropertyChanging()
                Me._montantTVA1 = value
                Me.SendPropertyChanged("montantTVA1")
            End If
        End Set
    End Property

    <Column(Storage:="_montantTVA2", DbType:="Decimal(19,2)")>
    Public Property montantTVA2() As Nullable(Of Decimal)
        Get
            Return Me._montantTVA2
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Nullable Equals treats Nothing and Nothing as equal but Nothing and 0 as different,
            ' so clearing a zero amount to Nothing, or setting 0 over Nothing, raises both events.
            If (Me._montantTVA2.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._montantTVA2 = value
                Me.SendPropertyChanged("montantTVA2")
            End If
        End Set
    End Property

    <Column(Storage:="_montantTVA3", DbType:="Decimal(19,2)")>
    Public Property montantTVA3() As Nullable(Of Decimal)
        Get
            Return Me._montantTVA3
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._montantTVA3.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._montantTVA3 = value
                Me.SendPropertyChanged("montantTVA3")
            End If
        End Set
    End Property

    <Column(Storage:="_montantTVA4", DbType:="Decimal(19,2)")>
    Public Property montantTVA4() As Nullable(Of Decimal)
        Get
            Return Me._montantTVA4
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._montantTVA4.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._montantTVA4 = value
                Me.SendPropertyChanged("montantTVA4")
            End If
        End Set
    End Property

    <Column(Storage:="_montantTVA5", DbType:="Decimal(19,2)")>
    Public Property montantTVA5() As Nullable(Of Decimal)
        Get
            Return Me._montantTVA5
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._montantTVA5.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._montantTVA5 = value
                Me.SendPropertyChanged("montantTVA5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(5,2) holds three integer digits and two decimals, so remise, escompte and taxePara
    ''' cannot exceed 999.99 in magnitude once stored, unlike the Decimal(19,2) amounts.
    ''' </summary>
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

    <Column(Storage:="_escompte", DbType:="Decimal(5,2)")>
    Public Property escompte() As Nullable(Of Decimal)
        Get
            Return Me._escompte
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._escompte.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._escompte = value
                Me.SendPropertyChanged("escompte")
            End If
        End Set
    End Property

    <Column(Storage:="_taxePara", DbType:="Decimal(5,2)")>
    Public Property taxePara() As Nullable(Of Decimal)
        Get
            Return Me._taxePara
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._taxePara.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._taxePara = value
                Me.SendPropertyChanged("taxePara")
            End If
        End Set
    End Property

    <Column(Storage:="_transportHT", DbType:="Decimal(19,2)")>
    Public Property transportHT() As Nullable(Of Decimal)
        Get
            Return Me._transportHT
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._transportHT.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._transportHT = value
                Me.SendPropertyChanged("transportHT")
            End If
        End Set
    End Property

    <Column(Storage:="_transportTVA", DbType:="Decimal(19,2)")>
    Public Property transportTVA() As Nullable(Of Decimal)
        Get
            Return Me._transportTVA
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Me._transportTVA.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._transportTVA = value
                Me.SendPropertyChanged("transportTVA")
            End If
        End Set
    End Property

    ''' <summary>
    ''' tvaFixe has three states, and Nothing is distinct from False for the Equals test, so moving
    ''' between Nothing and False raises the events.
    ''' </summary>
    <Column(Storage:="_tvaFixe", DbType:="Bit")>
    Public Property tvaFixe() As Nullable(Of Boolean)
        Get
            Return Me._tvaFixe
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            If (Me._tvaFixe.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._tvaFixe = value
                Me.SendPropertyChanged("tvaFixe")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte spans 0 to 255, the same range as the TinyInt column etat, so any Status value fits
    ''' without conversion; the same holds for Kind and its type column.
    ''' </summary>
    <Column(Name:="etat", Storage:="_Status", DbType:="TinyInt NOT NULL")>
    Public Property Status() As Byte
        Get
            Return Me._Status
        End Get
        Set(ByVal value As Byte)
            If ((Me._Status = value) = False) Then
                Me.SendPropertyChanging()
                Me._Status = value
                Me.SendPropertyChanged("Status")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity is stored in qtt as Decimal(9,2), a narrower column than the money amounts, so at
    ''' most seven integer digits survive saving.
    ''' </summary>
    <Column(Name:="qtt", Storage:="_Quantity", DbType:="Decimal(9,2) NOT NULL")>
    Public Property Quantity() As Decimal
        Get
            Return Me._Quantity
        End Get
        Set(ByVal value As Decimal)
            If ((Me._Quantity = value) = False) Then
                Me.SendPropertyChanging()
                Me._Quantity = value
                Me.SendPropertyChanged("Quantity")
            End If
        End Set
    End Property

    <Column(Storage:="_mention", DbType:="VarChar(500)")>
    Public Property mention() As String
        Get
            Return Me._mention
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._mention, value) = False) Then
                Me.SendPropertyChanging()
                Me._mention = value
                Me.SendPropertyChanged("mention")
            End If
        End Set
    End Property

    <Column(Storage:="_exported", DbType:="Bit NOT NULL")>
    Public Property exported() As Boolean
        Get
            Return Me._exported
        End Get
        Set(ByVal value As Boolean)
            If ((Me._exported = value) = False) Then
                Me.SendPropertyChanging()
                Me._exported = value
                Me.SendPropertyChanged("exported")
            End If
        End Set
    End Property

    <Column(Storage:="_modeRegl", DbType:="VarChar(25)")>
    Public Property modeRegl() As String
        Get
            Return Me._modeRegl
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._modeRegl, value) = False) Then
                Me.SendPropertyChanging()
                Me._modeRegl = value
                Me.SendPropertyChanged("modeRegl")
            End If
        End Set
    End Property

    <Column(Name:="sent", Storage:="_IsSent", DbType:="Bit NOT NULL")>
    Public Property IsSent() As Boolean
        Get
            Return Me._IsSent
        End Get
        Set(ByVal value As Boolean)
            If ((Me._IsSent = value) = False) Then
                Me.SendPropertyChanging()
                Me._IsSent = value
                Me.SendPropertyChanged("IsSent")
            End If
        End Set
    End Property

    ''' <summary>
    ''' nbrRelances and dateDerniereRelance are set independently; nothing in this class updates one
    ''' when the other changes.
    ''' </summary>
    <Column(Storage:="_nbrRelances", DbType:="Int NOT NULL")>
    Public Property nbrRelances() As Integer
        Get
            Return Me._nbrRelances
        End Get
        Set(ByVal value As Integer)
            If ((Me._nbrRelances = value) = False) Then
                Me.SendPropertyChanging()
                Me._nbrRelances = value
                Me.SendPropertyChanged("nbrRelances")
            End If
        End Set
    End Property

    <Column(Storage:="_dateDerniereRelance", DbType:="DateTime")>
    Public Property dateDerniereRelance() As Nullable(Of Date)
        Get
            Return Me._dateDerniereRelance
        End Get
        Set(ByVal value As Nullable(Of Date))
            If (Me._dateDerniereRelance.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._dateDerniereRelance = value
                Me.SendPropertyChanged("dateDerniereRelance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ThisKey id and OtherKey idFact select the LivraisonRetour rows whose idFact equals this
    ''' row's id; the same association name on the child's FactureAvoir property marks that side as
    ''' holding the foreign key.
    ''' </summary>
    <Association(Name:="FactureAvoir_LivraisonRetour", Storage:="_LivraisonRetour", ThisKey:="id", OtherKey:="idFact")>
    Public Property LivraisonRetour() As EntitySet(Of LivraisonRetour)
        Get
            Return Me._LivraisonRetour
        End Get
        Set(ByVal value As EntitySet(Of LivraisonRetour))
            ' Assign replaces the items inside the existing set rather than the set object itself,
            ' so the attach and detach callbacks wired in the constructor stay in place.
            Me._LivraisonRetour.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' PropertyChangingEvent is the event's hidden backing field; it is Nothing when no handler is
    ''' attached, and then nothing is raised.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Each call builds new args carrying the property name, for example montantHT, rather than the
    ''' column name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' The EntitySet calls this when a child is added. Setting entity.FactureAvoir runs the child's
    ''' setter, which removes the child from any other FactureAvoir's set and copies this id into
    ''' its idFact. The PropertyChanging raised here on the parent has no matching PropertyChanged.
    ''' </summary>
    Private Sub attach_LivraisonRetour(ByVal entity As LivraisonRetour)
        Me.SendPropertyChanging()
        entity.FactureAvoir = Me
    End Sub

    ''' <summary>
    ''' The EntitySet calls this when a child leaves the set; clearing entity.FactureAvoir makes the
    ''' child's setter empty its idFact, so the row no longer points at this object.
    ''' </summary>
    Private Sub detach_LivraisonRetour(ByVal entity As LivraisonRetour)
        Me.SendPropertyChanging()
        entity.FactureAvoir = Nothing
    End Sub
End Class
