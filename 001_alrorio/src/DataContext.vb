' Maps the AlroRio database for LINQ to SQL: a DataContext that exposes the dbo.Viste table as
' Viste entities and calls the dbo.GetReports stored procedure. Every constructor hands its
' connection and mapping to the base DataContext and then calls the OnCreated hook. Viste setters
' raise PropertyChanging before a store and PropertyChanged after it, so the context can detect
' edits and write them back when changes are submitted.
Imports System
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Reflection
Imports System.ComponentModel

<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="AlroRio")>  _
Partial Public Class DbAlroRioDataContext
    Inherits DataContext

    ''' <summary>
    ''' Shared by all instances, so every context built through the constructors without a
    ''' mappingSource parameter reads its table and function mapping from the attributes in this
    ''' file.
    ''' </summary>
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource

#Region "Costruttori estensibilità"
    Partial Private Sub OnCreated()
    End Sub
#End Region

    Public Sub New()
        ' The connection string comes from the application settings entry AlroRioConnectionString.
        MyBase.New(My.Settings.AlroRioConnectionString, mappingSource)
        ' OnCreated is a partial method, so this call does nothing unless another part of the
        ' class implements it.
        OnCreated
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    ''' <summary>
    ''' This parameter hides the shared field, so the mapping passed in by the caller is used
    ''' instead of the attribute-based one.
    ''' </summary>
    Public Sub New(ByVal connection As String, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Public ReadOnly Property Vistes() As Global.System.Data.Linq.Table(Of Viste)
        Get
            ' Queries over this table become SQL that runs only when the results are enumerated.
            Return Me.GetTable(Of Viste)
        End Get
    End Property

    <Global.System.Data.Linq.Mapping.FunctionAttribute(Name:="dbo.GetReports")>  _
    Public Function GetReports(<Global.System.Data.Linq.Mapping.ParameterAttribute(DbType:="Money")> ByVal idoperatore As Global.System.Nullable(Of Decimal)) As Global.System.Data.Linq.ISingleResult(Of GetReportsResult)
        ' ExecuteMethodCall reads the FunctionAttribute on the current method to call
        ' dbo.GetReports, sending idoperatore with the Money type set on its ParameterAttribute.
        Dim result As IExecuteResult = Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod,MethodInfo), idoperatore)
        ' The rows come back as an ISingleResult, which can be enumerated only once.
        Return CType(result.ReturnValue,Global.System.Data.Linq.ISingleResult(Of GetReportsResult))
    End Function
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Viste")>  _
Partial Public Class Viste
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' A single instance with an empty property name serves every PropertyChanging event, so
    ''' handlers cannot tell which property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _idvista As Decimal

    Private _tipovista As String

    Private _idoperatore As Decimal

    Private _descrizioneVista As String

    Private _xmlVista As String

#Region "Costruttori estensibilità"
    Partial Private Sub OnCreated()
    End Sub
#End Region


    Public Sub New()
        MyBase.New
        Me.OnCreated
    End Sub

    ''' <summary>
    ''' The database generates this identity key, so it is left out of inserts, and
    ''' AutoSync.OnInsert copies the new value back into _idvista after the insert.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idvista", AutoSync:=AutoSync.OnInsert, DbType:="Decimal(18,0) NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property idvista() As Decimal
        Get
            Return Me._idvista
        End Get
        Set
            ' Events fire only when the value really changes, so setting 5 over 5 leaves the
            ' entity unmodified.
            If ((Me._idvista = value)  _
                        = false) Then
                ' Raised before the assignment, so a listener still sees the old value.
                Me.SendPropertyChanging
                Me._idvista = value
                Me.SendPropertyChanged("idvista")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanBeNull false declares that the column rejects Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_tipovista", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
    Public Property tipovista() As String
        Get
            Return Me._tipovista
        End Get
        Set
            ' The shared String.Equals accepts Nothing: Nothing against Nothing counts as equal,
            ' but Nothing against "" counts as a change.
            If (String.Equals(Me._tipovista, value) = false) Then
                Me.SendPropertyChanging
                Me._tipovista = value
                Me.SendPropertyChanged("tipovista")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mapped as Money, the same SQL type that GetReports uses for its idoperatore parameter.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idoperatore", DbType:="Money NOT NULL")>  _
    Public Property idoperatore() As Decimal
        Get
            Return Me._idoperatore
        End Get
        Set
            If ((Me._idoperatore = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idoperatore = value
                Me.SendPropertyChanged("idoperatore")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_descrizioneVista", DbType:="VarChar(100)")>  _
    Public Property descrizioneVista() As String
        Get
            Return Me._descrizioneVista
        End Get
        Set
            If (String.Equals(Me._descrizioneVista, value) = false) Then
                Me.SendPropertyChanging
                Me._descrizioneVista = value
                Me.SendPropertyChanged("descrizioneVista")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_xmlVista", DbType:="VarChar(MAX)")>  _
    Public Property xmlVista() As String
        Get
            Return Me._xmlVista
        End Get
        Set
            If (String.Equals(Me._xmlVista, value) = false) Then
                Me.SendPropertyChanging
                Me._xmlVista = value
                Me.SendPropertyChanged("xmlVista")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanging
        ' PropertyChangingEvent is the delegate field VB creates for the event, and it is Nothing
        ' while no handler is attached.
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As string)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            ' A new args object is created for each call so that it carries the name of the
            ' changed property.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
