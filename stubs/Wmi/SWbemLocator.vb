' 代替: WbemScripting.SWbemLocator(WMI のスクリプト用 COM)— SystemHelpers.vb が CreateObject("WbemScripting.SWbemLocator")
' → .ConnectServer → .ExecQuery("Select * From Win32_OperatingSystem") → Query.Version で OS のバージョンを読む。
' Mono には COM も WMI も無い(CreateObject は "Cannot create ActiveX component.")。Mono の CreateObject は
' プログラムの中で ProgId 属性が一致するクラスを作るので、このクラスがこの PC の値を返す:
'   Win32_OperatingSystem … Version(Environment.OSVersion の 主.副.ビルド)
'   Win32_Printer         … Name、Default(System.Drawing.Printing.PrinterSettings のインストール済みプリンター)
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Namespace Global.WbemScripting

    <ProgId("WbemScripting.SWbemLocator")>
    Public Class SWbemLocator

        Public Function ConnectServer() As SWbemServices
            Return New SWbemServices
        End Function

    End Class

    Public Class SWbemServices

        ''' <summary>
        ''' "Select * From クラス名" の行を返す(For Each で回す)
        ''' </summary>
        Public Function ExecQuery(ByVal strQuery As String) As Object()
            Dim qWrd() As String = strQuery.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim qCls As String = ""
            For n As Integer = 0 To qWrd.Length - 2
                If String.Equals(qWrd(n), "From", StringComparison.OrdinalIgnoreCase) Then qCls = qWrd(n + 1)
            Next

            Select Case qCls.ToLowerInvariant
                Case "win32_operatingsystem"
                    Return New Object() {New Win32_OperatingSystem}
                Case "win32_printer"
                    Dim oLst As New List(Of Object)
                    Dim qDef As String = New Global.System.Drawing.Printing.PrinterSettings().PrinterName
                    For Each qPrt As String In Global.System.Drawing.Printing.PrinterSettings.InstalledPrinters
                        oLst.Add(New Win32_Printer With {.Name = qPrt, .Default = (qPrt = qDef)})
                    Next
                    Return oLst.ToArray
            End Select
            Return New Object() {}
        End Function

    End Class

    Public Class Win32_OperatingSystem

        ''' <summary>
        ''' 例 "10.0.19045"(主.副.ビルド)
        ''' </summary>
        Public ReadOnly Property Version As String
            Get
                With Environment.OSVersion.Version
                    Return .Major.ToString & "." & .Minor.ToString & "." & Math.Max(.Build, 0).ToString
                End With
            End Get
        End Property

    End Class

    Public Class Win32_Printer
        Public Property Name As String = ""
        Public Property [Default] As Boolean
    End Class

End Namespace
