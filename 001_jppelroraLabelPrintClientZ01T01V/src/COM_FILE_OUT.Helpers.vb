' Adds a helper that tests whether a data row's FIELD_NM column names the motochaku_sbt field, and
' declares a one-argument delegate type.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports jp.pelrora.LabelPrintClient.Z00S00.Com010.COM_010
Imports jp.pelrora.LabelPrintClient.Z00S00.Com013.COM_013
Imports jp.pelrora.LabelPrintClient.Z00S00.Com015.COM_015
Imports jp.pelrora.LabelPrintClient.Z00S00.Com025.COM_025
Imports jp.pelrora.LabelPrintClient.Z01S01.ID_M_FILE_MANAG_FORM.Z01S01_ID_M_FILE_MANAG_FORM__CS

Partial Public Class COM_FILE_OUT

    Private Shared Function IsMotochakuRow(ByVal row As DataRow) As Boolean
        ' Trimming and lowercasing first means " MOTOCHAKU_SBT " also matches; a DBNull value
        ' converts to an empty string and returns False.
        Return row("FIELD_NM").ToString().Trim().ToLower().Equals("motochaku_sbt")
    End Function

    Private Delegate Sub DialogAction(ByVal obj As Object)
End Class
