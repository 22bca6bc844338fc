' Extracts delimited fields from text and holds the module-wide settings that the main form fills
' from its configuration file and its controls.
Option Strict On
Option Explicit On
Imports System
Imports System.Data.SqlClient

Module Module1
    ''' <summary>
    ''' Returns the 1-based field FieldNumber, or Nothing if there are fewer fields or FieldNumber
    ''' is below 1. Appending the delimiter lets the last field end like the others, so "a,b,c" with
    ''' 2 ends its second pass at position 4 and gives Mid(3, 1) = "b".
    ''' </summary>
    Function FieldInString(ByVal StringArg As String, ByVal FieldNumber As Integer, _
      Optional ByVal Delimiter As String = ",") As String
        On Error Resume Next
        Dim Index As Integer
        Dim Start As Integer
        Dim EndPos As Integer

        StringArg = StringArg + Delimiter       ' Ensure termination.
        Start = 1
        Index = 0

        Do While EndPos < Len(StringArg) And Index < FieldNumber
            EndPos = InStr(Start, StringArg, Delimiter)
            Index = Index + 1
            If Index = FieldNumber Then
                FieldInString = Mid(StringArg, Start, EndPos - Start)
                Exit Function
            End If
            Start = EndPos + 1
        Loop
        Exit Function
    End Function

    Friend x As Integer
    Friend dontClose As Integer

    Friend timeBetweenBkts, minBtwnBkts, tonsInBkt, tph, possibleBkts As Double
    Friend daPath, daCFGfile, un, up, daDrive As String
    Friend pcPath, pcMap2drive, pcUN, pcPW, pcAuto, p1, p2, p3, p4, p5 As String

End Module
