' Holds program-wide state as public module fields: single structure values plus unsized arrays
' for company styles and conversion tables, readable from anywhere in the project.
Option Strict Off
Option Explicit On
Partial Module AppConfig
    '-----------------------------------------------------------------------------------------------------------------------
    Public o1App As AppStr
    Public Features As FncStr
    Public Find As FndStr
    Public o1Max As MaxStr
    Public o1Row As RowStr
    Public DialogData As DioStr
    Public Selection As SelStr
    Public Password As PwdStr
    Public TankTable As TnkStr
    Public Zone161Table As z161Str
    ''' <summary>
    ''' Declared without bounds, it stays Nothing until some code ReDims it.
    ''' </summary>
    Public CompanyStyles() As CopStr

    ''' <summary>
    ''' These seven conversion arrays likewise start as Nothing and need ReDim before use.
    ''' </summary>
    Public o1CnvMasAT() As CnvStr
    Public o1CnvMmoAT() As CnvStr
    Public o1CnvNebAT() As CnvStr
    Public o1CnvNorAT() As CnvStr
    Public o1CnvSmsAT() As CnvStr
    Public o1CnvSmmAT() As CnvStr
    Public o1CnvSmlAT() As CnvStr

    ' Master kinds of the old versions' product masters, as the conversion reads them (3001 to 3006).
    Public Enum MasKnd
        aNor = 3001
        aNeb = 3002
        aSms = 3003
        aSmm = 3004
        aSml = 3005
        ''' <summary>
        ''' The values run consecutively, so subtracting 3001 gives offsets 0 to 5.
        ''' </summary>
        aMmo = 3006
    End Enum
    '-----------------------------------------------------------------------------------------------------------------------
End Module
