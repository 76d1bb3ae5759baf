''' <summary>Search modes of the pmsDialog pick list (its pmsAllowSearch argument).</summary>
Public Enum AsFillMethod
    ''' <summary>No search while typing.</summary>
    DoNot = 0
End Enum
