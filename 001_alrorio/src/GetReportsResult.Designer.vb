Option Strict On
Option Explicit On


Public Class GetReportsResult

    Private _idreport As String

    Private _descrizioneReport As String

    Public Sub New()
        MyBase.New
    End Sub

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idreport", DbType:="VarChar(10) NOT NULL", CanBeNull:=false)>  _
    Public Property idreport() As String
        Get
            Return Me._idreport
        End Get
        Set
            If (String.Equals(Me._idreport, value) = false) Then
                Me._idreport = value
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_descrizioneReport", DbType:="VarChar(100)")>  _
    Public Property descrizioneReport() As String
        Get
            Return Me._descrizioneReport
        End Get
        Set
            If (String.Equals(Me._descrizioneReport, value) = false) Then
                Me._descrizioneReport = value
            End If
        End Set
    End Property
End Class
