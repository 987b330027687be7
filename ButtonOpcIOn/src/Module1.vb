''' <summary>
''' Holds shared constants and a public string array that any code in the program can read or
''' change.
''' </summary>
Module Module1

    Public Const MAXALARMS As Short = 10
    Public Const MAXTAGS As Short = 5000
    Public TagCountPub As Integer
    ''' <summary>
    ''' Array bounds are inclusive, so this holds MAXTAGS + 1 strings, indices 0 through 5000.
    ''' </summary>
    Public TagNamesArrPub2(MAXTAGS) As String


    'OPC tag strings
    Public Const OPCItemDirect As Short = 1
    Public Const OPCItemLocal As Short = 2

End Module
