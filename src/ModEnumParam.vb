' Translates between two-character code strings and readable names for three settings: sensor
' type, wiring and engineering unit. Each setting has a Get function that turns a code into a name
' and a Set function that turns the name back into the code. Each pair must use the same table so
' that a value survives the round trip. Every function is a stateless Select Case lookup that
' returns an empty string when nothing matches, so callers must treat "" as unknown.
Option Explicit On

Module ModEnumParam

    ''' <summary>
    ''' Looks up the sensor code as an exact whole string, so "1" or " 01" find nothing. For
    ''' example, "89" gives "Tc_K_IEC", and any unlisted code leaves the result at its initial "".
    ''' </summary>
    Function GetSensor(ByVal VALUE As String) As String
        Dim sSENSOR As String = ""

        Select Case VALUE
            Case "01"
                sSENSOR = "Ohm_400"

            Case "0C"
                sSENSOR = "Pt100_IEC_385"

            Case "10"
                sSENSOR = "Pt100_JIS_3916"

            Case "3F"
                sSENSOR = "Ni_120_ED7"

            Case "81"
                sSENSOR = "mV_100"

            Case "84"
                sSENSOR = "Tc_W5_ASTM"

            Case "85"
                sSENSOR = "Tc_W3_ASTM"

            Case "86"
                sSENSOR = "Tc_E_IEC"

            Case "88"
                sSENSOR = "Tc_J_IEC"

            Case "89"
                sSENSOR = "Tc_K_IEC"

            Case "8A"
                sSENSOR = "Tc_N_IEC"

            Case "8B"
                sSENSOR = "Tc_R_IEC"

            Case "8C"
                sSENSOR = "Tc_S_IEC"

            Case "8D"
                sSENSOR = "Tc_T_IEC"

            Case "8E"
                sSENSOR = "Tc_L_DIN"

            Case "8F"
                sSENSOR = "Tc_U_DIN"

        End Select

        ' An unlisted code returns the initial "" here instead of raising an error, so the caller
        ' cannot tell a bad code from an empty input.
        Return sSENSOR
    End Function

    ''' <summary>
    ''' Maps wiring codes "02" to "04" to text, and "01" or any other code yields "". These texts
    ''' must match the cases in SetWires character for character, or the reverse lookup fails.
    ''' </summary>
    Function GetWires(ByVal VALUE As String) As String
        Dim sWIRES As String = ""

        Select Case VALUE
            Case "02"
                sWIRES = "Two Wires"

            Case "03"
                sWIRES = "Three Wires"

            Case "04"
                sWIRES = "Four Wires"

        End Select

        Return sWIRES
    End Function

    ''' <summary>
    ''' Inverse of GetSensor. Each name here must match the string GetSensor returns exactly, or a
    ''' name read from the device will not map back to its code. Returns "" for an unknown name.
    ''' </summary>
    Function SetSensor(ByVal sSensor As String) As String
        Dim sSensorCode As String = ""

        Select Case sSensor
            Case "Ohm_400"
                sSensorCode = "01"

            Case "Pt100_IEC_385"
                sSensorCode = "0C"

            Case "Pt100_JIS_3916"
                sSensorCode = "10"

            Case "Ni_120_ED7"
                sSensorCode = "3F"

            Case "mV_100"
                sSensorCode = "81"

            Case "Tc_W5_ASTM"
                sSensorCode = "84"

            Case "Tc_W3_ASTM"
                sSensorCode = "85"

            Case "Tc_E_IEC"
                sSensorCode = "86"

            Case "Tc_J_IEC"
                sSensorCode = "88"

            Case "Tc_K_IEC"
                sSensorCode = "89"

            Case "Tc_N_IEC"
                sSensorCode = "8A"

            Case "Tc_R_IEC"
                sSensorCode = "8B"

            Case "Tc_S_IEC"
                sSensorCode = "8C"

            Case "Tc_T_IEC"
                sSensorCode = "8D"

            Case "Tc_L_DIN"
                sSensorCode = "8E"

            Case "Tc_U_DIN"
                sSensorCode = "8F"

        End Select

        Return sSensorCode
    End Function

    ''' <summary>
    ''' Reverse of GetWires. For example, "Three Wires" gives "03", while near misses such as "Three
    ''' Wire" or "Three  Wires" give "".
    ''' </summary>
    Function SetWires(ByVal sWires As String) As String
        Dim sWiresCode As String = ""

        Select Case sWires
            Case "Two Wires"
                sWiresCode = "02"

            Case "Three Wires"
                sWiresCode = "03"

            Case "Four Wires"
                sWiresCode = "04"

        End Select

        Return sWiresCode
    End Function

    ''' <summary>
    ''' Maps unit codes "20" through "25" to symbols, using the degree sign for the temperature
    ''' units. SetUnit accepts that same form, so GetUnit("20") returns "°C" and SetUnit("°C")
    ''' returns "20" again.
    ''' </summary>
    Function GetUnit(ByVal VALUE As String) As String
        Dim sUNIT As String = ""

        Select Case VALUE
            Case "20"
                sUNIT = "°C"

            Case "21"
                sUNIT = "°F"

            Case "22"
                sUNIT = "°R"

            Case "23"
                sUNIT = "K"

            Case "24"
                sUNIT = "mV"

            Case "25"
                sUNIT = "Ohm"

        End Select

        Return sUNIT
    End Function

    Function SetUnit(ByVal sUnit As String) As String
        Dim sUnitCode As String = ""

        Select Case sUnit
            ' Each temperature case accepts both the degree sign and the look-alike ordinal
            ' indicator, so text typed either way maps to the same code. GetUnit itself only
            ' produces the degree-sign form.
            Case "°C", "ºC"
                sUnitCode = "20"

            Case "°F", "ºF"
                sUnitCode = "21"

            Case "°R", "ºR"
                sUnitCode = "22"

            ' "K" has no degree variant because GetUnit returns plain "K" for "23".
            Case "K"
                sUnitCode = "23"

            Case "mV"
                sUnitCode = "24"

            Case "Ohm"
                sUnitCode = "25"

        End Select

        Return sUnitCode
    End Function

End Module
