' Language identifiers with fixed numeric values running from 4 through 15.
Option Explicit On

Public Enum LangIndex
    English = 4
    French = 5
    German = 6
    Italian = 7
    Portuguese = 8
    Spanish = 9
    Czech = 10
    Chinese = 11
    Swedish = 12
    Dutch = 13
    Japanese = 14
    Polish = 15
End Enum
