' Maps one row of the dbo.FournMag table to an object that LINQ to SQL can load, track and save,
' with one property per column and two child collections of LivraisonRetour. Every column setter
' follows the same order: it skips the update if the new value equals the stored one, raises
' PropertyChanging with empty arguments, writes the field, and then raises PropertyChanged with
' the property's name. A DataContext watching PropertyChanging needs that event to arrive before
' the write, so it can keep the original values and compare them when changes are submitted. The
' constructor creates both EntitySet fields with attach and detach callbacks, so adding or
' removing a LivraisonRetour in either collection also sets or clears the matching back-reference
' on that child.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' The schema-qualified name ties queries and inserts built from this class to dbo.FournMag. Only
''' members marked with ColumnAttribute or AssociationAttribute take part in the mapping; the events
''' and helper methods do not.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.FournMag")>  _
Public Class FournMag
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance is reused for every PropertyChanging notification on every FournMag, so
    ''' no allocation happens per change. Its property name is empty, so a listener learns only that
    ''' this object is about to change, not which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Backing field for the identity primary key. It stays 0 on a new instance until the row is
    ''' inserted and the database value is read back.
    ''' </summary>
    Private _id As Integer

    ''' <summary>
    ''' Non-nullable Byte backing a TinyInt NOT NULL column, so a new instance starts at 0 rather
    ''' than Nothing, and 0 is what gets inserted unless the property is set.
    ''' </summary>
    Private _type As Byte

    ''' <summary>
    ''' The only string field whose column is declared NOT NULL. On a new instance it holds Nothing
    ''' until assigned, and the database column will not accept Nothing.
    ''' </summary>
    Private _raison_sociale As String

    Private _adresse As String

    Private _adresse2 As String

    Private _code_postal As String

    Private _ville As String

    Private _pays As String

    Private _telephone1 As String

    Private _telephone2 As String

    Private _telecopie As String

    Private _responsable As String

    Private _email As String

    Private _siret As String

    ''' <summary>
    ''' This field and the next two are nullable Bytes on TinyInt columns. Nothing means SQL NULL,
    ''' which is a different state from 0.
    ''' </summary>
    Private _type_arrondi As System.Nullable(Of Byte)

    Private _formule_arrondi As System.Nullable(Of Byte)

    Private _unite_arrondi As System.Nullable(Of Byte)

    Private _numero_client As String

    Private _banque As String

    Private _guichet As String

    Private _compte As String

    ''' <summary>
    ''' Unlike the other bank-detail fields, which are strings, this one is a nullable Integer. Any
    ''' leading zeros in a value stored here are lost.
    ''' </summary>
    Private _rib As System.Nullable(Of Integer)

    Private _observations As String

    ''' <summary>
    ''' The Decimal(5,2) columns used by this field and several others hold at most three digits
    ''' before the point and two after, so values from -999.99 to 999.99. Nothing in this class
    ''' enforces that range.
    ''' </summary>
    Private _marge As System.Nullable(Of Decimal)

    Private _remise As System.Nullable(Of Decimal)

    Private _taxe_parafiscale As System.Nullable(Of Decimal)

    Private _societe As String

    Private _capital As String

    Private _codeTVA As String

    Private _codeAPE As String

    Private _initiales As String

    Private _transfertOpt As String

    ''' <summary>
    ''' Nullable Date backing a DateTime column. Nothing maps to SQL NULL.
    ''' </summary>
    Private _dateInvent As System.Nullable(Of Date)

    Private _codeRevente As System.Nullable(Of Byte)

    Private _pEscompte As System.Nullable(Of Decimal)

    Private _typeTVA As System.Nullable(Of Integer)

    Private _transportMontant As System.Nullable(Of Decimal)

    Private _transportPTotal As System.Nullable(Of Decimal)

    Private _transportMontantPiece As System.Nullable(Of Decimal)

    Private _transportTVA As System.Nullable(Of Decimal)

    Private _magOptions As System.Nullable(Of Integer)

    ''' <summary>
    ''' Non-nullable Decimal on a NOT NULL column, so a new instance holds 0 here until set.
    ''' </summary>
    Private _tauxChange As Decimal

    Private _nomCourt As String

    Private _idMentionFacture As System.Nullable(Of Integer)

    Private _compteAuxiliaire As String

    Private _libelleCompta As String

    Private _cle As String

    Private _IBAN As String

    Private _BIC As String

    Private _compteVente As String

    Private _emailFacturation As String

    ''' <summary>
    ''' Both collections hold LivraisonRetour entities, but they are linked through different
    ''' foreign keys on the child, as the two association attributes further down declare.
    ''' </summary>
    Private _LivraisonRetour As EntitySet(Of LivraisonRetour)

    Private _LivraisonRetour1 As EntitySet(Of LivraisonRetour)

    ''' <summary>
    ''' LINQ to SQL also uses this parameterless constructor when it materializes rows from a query,
    ''' so both collections exist before any column values are written.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' The attach and detach callbacks run whenever an entity is added to or removed from this
        ' set. Without them, adding a LivraisonRetour here would leave its FournMag reference
        ' unchanged, and the two sides of the relationship would disagree.
        Me._LivraisonRetour = New EntitySet(Of LivraisonRetour)(AddressOf Me.attach_LivraisonRetour, AddressOf Me.detach_LivraisonRetour)
        ' Same wiring for the second collection, whose callbacks set FournMag1 instead of FournMag
        ' on the child.
        Me._LivraisonRetour1 = New EntitySet(Of LivraisonRetour)(AddressOf Me.attach_LivraisonRetour1, AddressOf Me.detach_LivraisonRetour1)
    End Sub

    ''' <summary>
    ''' With IsDbGenerated, the value is produced by the IDENTITY column, not by the caller.
    ''' AutoSync OnInsert makes LINQ to SQL read the generated key back after the insert and write
    ''' it into _id through Storage, which bypasses the setter and so raises no events.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Integer
        Get
            Return Me._id
        End Get
        Set
            ' Value comparison for a non-nullable Integer. Assigning the current value, for
            ' example 42 over 42, raises no events, so the entity is not marked as changed.
            If ((Me._id = value)  _
                        = false) Then
                ' PropertyChanging must fire before the field is overwritten. If the assignment
                ' came first, a change tracker listening for this event would capture the new
                ' value as the original one.
                Me.SendPropertyChanging
                Me._id = value
                ' Raised only after the field holds the new value, so handlers that read id see
                ' the updated key.
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Byte, so this property can never hold NULL. If a NULL reached this column from
    ''' the database, it could not be materialized into this property.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_type", DbType:="TinyInt NOT NULL")>  _
    Public Property type() As Byte
        Get
            Return Me._type
        End Get
        Set
            ' Byte equality. Setting 0 on a fresh instance changes nothing and raises nothing,
            ' because 0 is already the default.
            If ((Me._type = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._type = value
                Me.SendPropertyChanged("type")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanBeNull false repeats the NOT NULL constraint in the mapping. The setter itself still
    ''' accepts Nothing; the rule is only checked outside this class.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_raison_sociale", DbType:="VarChar(32) NOT NULL", CanBeNull:=false)>  _
    Public Property raison_sociale() As String
        Get
            Return Me._raison_sociale
        End Get
        Set
            ' The shared String.Equals tolerates Nothing on either side and compares ordinally
            ' with case sensitivity. Nothing to Nothing raises no events, Nothing to an empty
            ' string does raise them, and a change from "Dupont" to "DUPONT" also raises them.
            If (String.Equals(Me._raison_sociale, value) = false) Then
                Me.SendPropertyChanging
                Me._raison_sociale = value
                Me.SendPropertyChanged("raison_sociale")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VarChar(50) is not checked by the setter. A longer string is stored in memory as-is, and
    ''' only the database sees the length limit when the row is saved.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_adresse", DbType:="VarChar(50)")>  _
    Public Property adresse() As String
        Get
            Return Me._adresse
        End Get
        Set
            If (String.Equals(Me._adresse, value) = false) Then
                Me.SendPropertyChanging
                Me._adresse = value
                Me.SendPropertyChanged("adresse")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_adresse2", DbType:="VarChar(50)")>  _
    Public Property adresse2() As String
        Get
            Return Me._adresse2
        End Get
        Set
            If (String.Equals(Me._adresse2, value) = false) Then
                Me.SendPropertyChanging
                Me._adresse2 = value
                Me.SendPropertyChanged("adresse2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keeping the postal code as text preserves leading zeros. For example, "01000" stays five
    ''' characters, whereas an integer column would turn it into 1000.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_code_postal", DbType:="VarChar(10)")>  _
    Public Property code_postal() As String
        Get
            Return Me._code_postal
        End Get
        Set
            ' Like every string setter here, whitespace is significant. "75001" and "75001 " count
            ' as different values and raise both events.
            If (String.Equals(Me._code_postal, value) = false) Then
                Me.SendPropertyChanging
                Me._code_postal = value
                Me.SendPropertyChanged("code_postal")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ville", DbType:="VarChar(32)")>  _
    Public Property ville() As String
        Get
            Return Me._ville
        End Get
        Set
            If (String.Equals(Me._ville, value) = false) Then
                Me.SendPropertyChanging
                Me._ville = value
                Me.SendPropertyChanged("ville")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_pays", DbType:="VarChar(20)")>  _
    Public Property pays() As String
        Get
            Return Me._pays
        End Get
        Set
            If (String.Equals(Me._pays, value) = false) Then
                Me.SendPropertyChanging
                Me._pays = value
                Me.SendPropertyChanged("pays")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Telephone numbers are plain VarChar(20) text. No format or length check is applied before
    ''' storage.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_telephone1", DbType:="VarChar(20)")>  _
    Public Property telephone1() As String
        Get
            Return Me._telephone1
        End Get
        Set
            If (String.Equals(Me._telephone1, value) = false) Then
                Me.SendPropertyChanging
                Me._telephone1 = value
                Me.SendPropertyChanged("telephone1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_telephone2", DbType:="VarChar(20)")>  _
    Public Property telephone2() As String
        Get
            Return Me._telephone2
        End Get
        Set
            If (String.Equals(Me._telephone2, value) = false) Then
                Me.SendPropertyChanging
                Me._telephone2 = value
                Me.SendPropertyChanged("telephone2")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_telecopie", DbType:="VarChar(20)")>  _
    Public Property telecopie() As String
        Get
            Return Me._telecopie
        End Get
        Set
            If (String.Equals(Me._telecopie, value) = false) Then
                Me.SendPropertyChanging
                Me._telecopie = value
                Me.SendPropertyChanged("telecopie")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_responsable", DbType:="VarChar(20)")>  _
    Public Property responsable() As String
        Get
            Return Me._responsable
        End Get
        Set
            If (String.Equals(Me._responsable, value) = false) Then
                Me.SendPropertyChanging
                Me._responsable = value
                Me.SendPropertyChanged("responsable")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_email", DbType:="VarChar(32)")>  _
    Public Property email() As String
        Get
            Return Me._email
        End Get
        Set
            If (String.Equals(Me._email, value) = false) Then
                Me.SendPropertyChanging
                Me._email = value
                Me.SendPropertyChanged("email")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter applies no digit or length validation. Whatever string is assigned is what the
    ''' change tracker records.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_siret", DbType:="VarChar(15)")>  _
    Public Property siret() As String
        Get
            Return Me._siret
        End Get
        Set
            If (String.Equals(Me._siret, value) = false) Then
                Me.SendPropertyChanging
                Me._siret = value
                Me.SendPropertyChanged("siret")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable(Of Byte) equality treats two Nothing values as equal and Nothing versus 0 as
    ''' different. Changing from Nothing to 0 therefore raises both events and marks the column as
    ''' changed.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_type_arrondi", DbType:="TinyInt")>  _
    Public Property type_arrondi() As Global.System.Nullable(Of Byte)
        Get
            Return Me._type_arrondi
        End Get
        Set
            ' Equals on the Nullable struct compares both HasValue and the value. Assigning
            ' Nothing to a field that already holds Nothing is a no-op.
            If (Me._type_arrondi.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._type_arrondi = value
                Me.SendPropertyChanged("type_arrondi")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_formule_arrondi", DbType:="TinyInt")>  _
    Public Property formule_arrondi() As Global.System.Nullable(Of Byte)
        Get
            Return Me._formule_arrondi
        End Get
        Set
            If (Me._formule_arrondi.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._formule_arrondi = value
                Me.SendPropertyChanged("formule_arrondi")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_unite_arrondi", DbType:="TinyInt")>  _
    Public Property unite_arrondi() As Global.System.Nullable(Of Byte)
        Get
            Return Me._unite_arrondi
        End Get
        Set
            If (Me._unite_arrondi.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._unite_arrondi = value
                Me.SendPropertyChanged("unite_arrondi")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_numero_client", DbType:="VarChar(15)")>  _
    Public Property numero_client() As String
        Get
            Return Me._numero_client
        End Get
        Set
            If (String.Equals(Me._numero_client, value) = false) Then
                Me.SendPropertyChanging
                Me._numero_client = value
                Me.SendPropertyChanged("numero_client")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This bank field and the next two map to short columns, VarChar(7), VarChar(5) and
    ''' VarChar(15). None of the setters trims or pads the value to fit.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_banque", DbType:="VarChar(7)")>  _
    Public Property banque() As String
        Get
            Return Me._banque
        End Get
        Set
            If (String.Equals(Me._banque, value) = false) Then
                Me.SendPropertyChanging
                Me._banque = value
                Me.SendPropertyChanged("banque")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_guichet", DbType:="VarChar(5)")>  _
    Public Property guichet() As String
        Get
            Return Me._guichet
        End Get
        Set
            If (String.Equals(Me._guichet, value) = false) Then
                Me.SendPropertyChanging
                Me._guichet = value
                Me.SendPropertyChanged("guichet")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compte", DbType:="VarChar(15)")>  _
    Public Property compte() As String
        Get
            Return Me._compte
        End Get
        Set
            If (String.Equals(Me._compte, value) = false) Then
                Me.SendPropertyChanging
                Me._compte = value
                Me.SendPropertyChanged("compte")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable Integer on an Int column. A value written here is independent of the string bank
    ''' fields above, because nothing in this class derives one from the others.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_rib", DbType:="Int")>  _
    Public Property rib() As Global.System.Nullable(Of Integer)
        Get
            Return Me._rib
        End Get
        Set
            If (Me._rib.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._rib = value
                Me.SendPropertyChanged("rib")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_observations", DbType:="VarChar(256)")>  _
    Public Property observations() As String
        Get
            Return Me._observations
        End Get
        Set
            If (String.Equals(Me._observations, value) = false) Then
                Me.SendPropertyChanging
                Me._observations = value
                Me.SendPropertyChanged("observations")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The compared values are nullable Decimals, which makes equality scale-insensitive. 1.5 and
    ''' 1.50 are equal, so replacing one with the other raises no events.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_marge", DbType:="Decimal(5,2)")>  _
    Public Property marge() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._marge
        End Get
        Set
            ' Nothing versus 0.00 counts as a change, because Nullable equality checks HasValue
            ' first.
            If (Me._marge.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._marge = value
                Me.SendPropertyChanged("marge")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_remise", DbType:="Decimal(5,2)")>  _
    Public Property remise() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._remise
        End Get
        Set
            If (Me._remise.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._remise = value
                Me.SendPropertyChanged("remise")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_taxe_parafiscale", DbType:="Decimal(5,2)")>  _
    Public Property taxe_parafiscale() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._taxe_parafiscale
        End Get
        Set
            If (Me._taxe_parafiscale.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._taxe_parafiscale = value
                Me.SendPropertyChanged("taxe_parafiscale")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property and the following string columns use the same String.Equals guard, so a change
    ''' notification happens only on an actual ordinal difference.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_societe", DbType:="VarChar(30)")>  _
    Public Property societe() As String
        Get
            Return Me._societe
        End Get
        Set
            If (String.Equals(Me._societe, value) = false) Then
                Me.SendPropertyChanging
                Me._societe = value
                Me.SendPropertyChanged("societe")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_capital", DbType:="VarChar(30)")>  _
    Public Property capital() As String
        Get
            Return Me._capital
        End Get
        Set
            If (String.Equals(Me._capital, value) = false) Then
                Me.SendPropertyChanging
                Me._capital = value
                Me.SendPropertyChanged("capital")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_codeTVA", DbType:="VarChar(30)")>  _
    Public Property codeTVA() As String
        Get
            Return Me._codeTVA
        End Get
        Set
            If (String.Equals(Me._codeTVA, value) = false) Then
                Me.SendPropertyChanging
                Me._codeTVA = value
                Me.SendPropertyChanged("codeTVA")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_codeAPE", DbType:="VarChar(30)")>  _
    Public Property codeAPE() As String
        Get
            Return Me._codeAPE
        End Get
        Set
            If (String.Equals(Me._codeAPE, value) = false) Then
                Me.SendPropertyChanging
                Me._codeAPE = value
                Me.SendPropertyChanged("codeAPE")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VarChar(3) column with no length check in the setter. A four-letter value passes through
    ''' here unchanged.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_initiales", DbType:="VarChar(3)")>  _
    Public Property initiales() As String
        Get
            Return Me._initiales
        End Get
        Set
            If (String.Equals(Me._initiales, value) = false) Then
                Me.SendPropertyChanging
                Me._initiales = value
                Me.SendPropertyChanged("initiales")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_transfertOpt", DbType:="VarChar(30)")>  _
    Public Property transfertOpt() As String
        Get
            Return Me._transfertOpt
        End Get
        Set
            If (String.Equals(Me._transfertOpt, value) = false) Then
                Me.SendPropertyChanging
                Me._transfertOpt = value
                Me.SendPropertyChanged("transfertOpt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable Date on a DateTime column. SQL DateTime stores less precision than .NET Date, so a
    ''' value read back after a save may differ slightly from the one assigned.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_dateInvent", DbType:="DateTime")>  _
    Public Property dateInvent() As Global.System.Nullable(Of Date)
        Get
            Return Me._dateInvent
        End Get
        Set
            ' Date equality compares ticks only, not Kind. The same instant marked as Local or
            ' Unspecified counts as unchanged and raises no events.
            If (Me._dateInvent.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._dateInvent = value
                Me.SendPropertyChanged("dateInvent")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_codeRevente", DbType:="TinyInt")>  _
    Public Property codeRevente() As Global.System.Nullable(Of Byte)
        Get
            Return Me._codeRevente
        End Get
        Set
            If (Me._codeRevente.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._codeRevente = value
                Me.SendPropertyChanged("codeRevente")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_pEscompte", DbType:="Decimal(5,2)")>  _
    Public Property pEscompte() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._pEscompte
        End Get
        Set
            If (Me._pEscompte.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._pEscompte = value
                Me.SendPropertyChanged("pEscompte")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_typeTVA", DbType:="Int")>  _
    Public Property typeTVA() As Global.System.Nullable(Of Integer)
        Get
            Return Me._typeTVA
        End Get
        Set
            If (Me._typeTVA.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._typeTVA = value
                Me.SendPropertyChanged("typeTVA")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,2), unlike the Decimal(5,2) columns, allows amounts far above 999.99. Both still
    ''' keep only two decimal places in the database.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_transportMontant", DbType:="Decimal(19,2)")>  _
    Public Property transportMontant() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._transportMontant
        End Get
        Set
            If (Me._transportMontant.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._transportMontant = value
                Me.SendPropertyChanged("transportMontant")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(5,2) like marge, so a value such as 12.345 is held in full in memory. The database
    ''' column has room for only two decimal places.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_transportPTotal", DbType:="Decimal(5,2)")>  _
    Public Property transportPTotal() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._transportPTotal
        End Get
        Set
            If (Me._transportPTotal.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._transportPTotal = value
                Me.SendPropertyChanged("transportPTotal")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_transportMontantPiece", DbType:="Decimal(19,2)")>  _
    Public Property transportMontantPiece() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._transportMontantPiece
        End Get
        Set
            If (Me._transportMontantPiece.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._transportMontantPiece = value
                Me.SendPropertyChanged("transportMontantPiece")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_transportTVA", DbType:="Decimal(5,2)")>  _
    Public Property transportTVA() As Global.System.Nullable(Of Decimal)
        Get
            Return Me._transportTVA
        End Get
        Set
            If (Me._transportTVA.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._transportTVA = value
                Me.SendPropertyChanged("transportTVA")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable Integer. The class attaches no meaning to its values; it only stores and tracks
    ''' them.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_magOptions", DbType:="Int")>  _
    Public Property magOptions() As Global.System.Nullable(Of Integer)
        Get
            Return Me._magOptions
        End Get
        Set
            If (Me._magOptions.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._magOptions = value
                Me.SendPropertyChanged("magOptions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NOT NULL Decimal(19,2) backed by a non-nullable field, so a new instance would be saved with
    ''' 0 unless this is assigned first.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_tauxChange", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property tauxChange() As Decimal
        Get
            Return Me._tauxChange
        End Get
        Set
            ' Plain Decimal equality, which ignores scale. Setting 1.0 over 1.00 raises nothing.
            If ((Me._tauxChange = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._tauxChange = value
                Me.SendPropertyChanged("tauxChange")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VarChar(8), the shortest name-like column here. The setter does not truncate longer input.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_nomCourt", DbType:="VarChar(8)")>  _
    Public Property nomCourt() As String
        Get
            Return Me._nomCourt
        End Get
        Set
            If (String.Equals(Me._nomCourt, value) = false) Then
                Me.SendPropertyChanging
                Me._nomCourt = value
                Me.SendPropertyChanged("nomCourt")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMentionFacture", DbType:="Int")>  _
    Public Property idMentionFacture() As Global.System.Nullable(Of Integer)
        Get
            Return Me._idMentionFacture
        End Get
        Set
            If (Me._idMentionFacture.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idMentionFacture = value
                Me.SendPropertyChanged("idMentionFacture")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compteAuxiliaire", DbType:="VarChar(13)")>  _
    Public Property compteAuxiliaire() As String
        Get
            Return Me._compteAuxiliaire
        End Get
        Set
            If (String.Equals(Me._compteAuxiliaire, value) = false) Then
                Me.SendPropertyChanging
                Me._compteAuxiliaire = value
                Me.SendPropertyChanged("compteAuxiliaire")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_libelleCompta", DbType:="VarChar(25)")>  _
    Public Property libelleCompta() As String
        Get
            Return Me._libelleCompta
        End Get
        Set
            If (String.Equals(Me._libelleCompta, value) = false) Then
                Me.SendPropertyChanging
                Me._libelleCompta = value
                Me.SendPropertyChanged("libelleCompta")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Two-character column. The setter still accepts any string, including Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_cle", DbType:="VarChar(2)")>  _
    Public Property cle() As String
        Get
            Return Me._cle
        End Get
        Set
            If (String.Equals(Me._cle, value) = false) Then
                Me.SendPropertyChanging
                Me._cle = value
                Me.SendPropertyChanged("cle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as free text up to VarChar(50). No structure check is applied by this class.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_IBAN", DbType:="VarChar(50)")>  _
    Public Property IBAN() As String
        Get
            Return Me._IBAN
        End Get
        Set
            If (String.Equals(Me._IBAN, value) = false) Then
                Me.SendPropertyChanging
                Me._IBAN = value
                Me.SendPropertyChanged("IBAN")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BIC", DbType:="VarChar(50)")>  _
    Public Property BIC() As String
        Get
            Return Me._BIC
        End Get
        Set
            If (String.Equals(Me._BIC, value) = false) Then
                Me.SendPropertyChanging
                Me._BIC = value
                Me.SendPropertyChanged("BIC")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_compteVente", DbType:="VarChar(13)")>  _
    Public Property compteVente() As String
        Get
            Return Me._compteVente
        End Get
        Set
            If (String.Equals(Me._compteVente, value) = false) Then
                Me.SendPropertyChanging
                Me._compteVente = value
                Me.SendPropertyChanged("compteVente")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_emailFacturation", DbType:="VarChar(50)")>  _
    Public Property emailFacturation() As String
        Get
            Return Me._emailFacturation
        End Get
        Set
            If (String.Equals(Me._emailFacturation, value) = false) Then
                Me.SendPropertyChanging
                Me._emailFacturation = value
                Me.SendPropertyChanged("emailFacturation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Links this row's id to LivraisonRetour.StoreId. LINQ to SQL fills this set with every child
    ''' whose StoreId equals this id, loading them from the database when the set is first
    ''' enumerated if deferred loading is on.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="FournMag_LivraisonRetour", Storage:="_LivraisonRetour", ThisKey:="id", OtherKey:="StoreId")>  _
    Public Property LivraisonRetour() As EntitySet(Of LivraisonRetour)
        Get
            Return Me._LivraisonRetour
        End Get
        Set
            ' Assign replaces the contents of the existing set and keeps the set instance itself.
            ' The attach and detach callbacks wired in the constructor therefore still run for
            ' each added and removed child. Replacing the field itself would lose that wiring.
            Me._LivraisonRetour.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' Same child type as LivraisonRetour, but joined through idFourn instead of StoreId. A single
    ''' LivraisonRetour can appear in both sets of one FournMag, or in sets of two different
    ''' FournMag rows.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="FournMag_LivraisonRetour1", Storage:="_LivraisonRetour1", ThisKey:="id", OtherKey:="idFourn")>  _
    Public Property LivraisonRetour1() As EntitySet(Of LivraisonRetour)
        Get
            Return Me._LivraisonRetour1
        End Get
        Set
            ' Same Assign behaviour as the first collection, so the callbacks for FournMag1 stay
            ' in effect.
            Me._LivraisonRetour1.Assign(value)
        End Set
    End Property

    ''' <summary>
    ''' LINQ to SQL change tracking subscribes through INotifyPropertyChanging. Setters that skip
    ''' this event would leave changes unsaved by a tracking DataContext.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' Raised after each real column change with the property name, for callers such as data
    ''' binding that need to know which property changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Overridable, so a subclass can add behaviour to every change notification. The check avoids
    ''' raising when nothing is subscribed to PropertyChanging.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) _
                    = false) Then
            ' Always passes the shared empty-name arguments, whichever column or collection is
            ' changing.
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the changing notification, this one allocates new arguments on each call so the
    ''' specific property name reaches the handlers.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing) _
                    = false) Then
            ' Fires only for column setters. Adding to or removing from the two collections raises
            ' PropertyChanging without a matching PropertyChanged.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    ''' <summary>
    ''' Called by the first EntitySet when a child is added. It notifies that this parent is
    ''' changing, then points the child's FournMag reference back at this object so both ends of the
    ''' StoreId relationship agree.
    ''' </summary>
    Private Sub attach_LivraisonRetour(ByVal entity As LivraisonRetour)
        ' Marks this parent as about to change before the child is touched, so a tracker sees the
        ' relationship change from this side too.
        Me.SendPropertyChanging
        entity.FournMag = Me
    End Sub

    ''' <summary>
    ''' Called when a child leaves the first set, including through Assign. It clears the child's
    ''' FournMag reference so the child no longer points to this parent.
    ''' </summary>
    Private Sub detach_LivraisonRetour(ByVal entity As LivraisonRetour)
        Me.SendPropertyChanging
        entity.FournMag = Nothing
    End Sub

    ''' <summary>
    ''' Counterpart of attach_LivraisonRetour for the idFourn relationship. It sets FournMag1, not
    ''' FournMag, on the added child.
    ''' </summary>
    Private Sub attach_LivraisonRetour1(ByVal entity As LivraisonRetour)
        Me.SendPropertyChanging
        entity.FournMag1 = Me
    End Sub

    ''' <summary>
    ''' Clears only FournMag1 on the removed child. A FournMag reference set through the first
    ''' collection is left untouched.
    ''' </summary>
    Private Sub detach_LivraisonRetour1(ByVal entity As LivraisonRetour)
        Me.SendPropertyChanging
        entity.FournMag1 = Nothing
    End Sub
End Class
