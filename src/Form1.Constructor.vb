' Declares Form1's constructor, which builds the designer controls, and form-wide fields for the
' executable's folder, a host limit, a worker count, grouping columns and theme support.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "vars"

    Public Applocation As String = Reflection.Assembly.GetExecutingAssembly().Location
    ''' <summary>
    ''' Relies on Applocation, declared above, because field initializers run in declaration order.
    ''' </summary>
    Public AppPath As String = Path.GetDirectoryName(Applocation)

    Public MaxHost As Integer = 20
    Public lv3 As New ListView
    Dim NumWorkers As Integer = 0

    Dim groupColumn As Integer = 0
    Dim groupColumn2 As Integer = 0
    Dim groupColumn3 As Integer = 0
    Dim groupColumn4 As Integer = 0
    Dim isRunningXPOrLater As Boolean = OSFeature.Feature.IsPresent(OSFeature.Themes)
#End Region

End Class
