Imports AppResources

Namespace RhinoNestTools
Partial Public Class License

    ''' <summary>Convert country name into a 2 letter code.</summary>
    Public Shared Function GetCountryCode(countryName As String) As String
        ' Each ElseIf is tested in order until one matches, so a name near the end, or one that is
        ' not listed, is compared against every earlier entry first. Under Visual Basic's default
        ' binary Option Compare the test is exact: case, spacing and punctuation must match the
        ' registration list character for character. Trimming or changing case before the call
        ' would make names miss.
        If countryName = "Afghanistan" Then
            ' Visual Basic's = operator on strings treats Nothing as an empty string, so a Nothing
            ' argument does not throw on this first comparison. Every branch uses whole-string
            ' equality. A prefix or substring of a listed name never matches. For example,
            ' "Afghan" fails here and is tried against each later entry in turn.
            Return "AF"
        ElseIf countryName = "Albania" Then
            Return "AL"
        ElseIf countryName = "Algeria" Then
            Return "DZ"
        ElseIf countryName = "American Samoa" Then
            Return "AS"
        ElseIf countryName = "Andorra" Then
            Return "AD"
        ElseIf countryName = "Angola" Then
            Return "AO"
        ElseIf countryName = "Anguilla" Then
            Return "AI"
        ElseIf countryName = "Antarctica" Then
            Return "AQ"
        ElseIf countryName = "Antigua And Barbuda" Then
            ' The registration list spells "And" with a capital A in this entry. "Antigua and
            ' Barbuda" therefore misses this branch under binary comparison, even though "Sao Tome
            ' and Principe" further down uses a lower-case "and". Callers must supply each name in
            ' exactly the form written in its own branch.
            Return "AG"
        ElseIf countryName = "Argentina" Then
            Return "AR"
        ElseIf countryName = "Armenia" Then
            Return "AM"
        ElseIf countryName = "Aruba" Then
            Return "AW"
        ElseIf countryName = "Australia" Then
            Return "AU"
        ElseIf countryName = "Austria" Then
            Return "AT"
        ElseIf countryName = "Azerbaijan" Then
            Return "AZ"
        ElseIf countryName = "Bahamas" Then
            Return "BS"
        ElseIf countryName = "Bahrain" Then
            Return "BH"
        ElseIf countryName = "Bangladesh" Then
            Return "BD"
        ElseIf countryName = "Barbados" Then
            Return "BB"
        ElseIf countryName = "Belarus" Then
            Return "BY"
        ElseIf countryName = "Belgium" Then
            Return "BE"
        ElseIf countryName = "Belize" Then
            Return "BZ"
        ElseIf countryName = "Benin" Then
            Return "BJ"
        ElseIf countryName = "Bermuda" Then
            Return "BM"
        ElseIf countryName = "Bhutan" Then
            Return "BT"
        ElseIf countryName = "Bolivia" Then
            Return "BO"
        ElseIf countryName = "Bosnia And Herzegovina" Then
            Return "BA"
        ElseIf countryName = "Botswana" Then
            Return "BW"
        ElseIf countryName = "Bouvet Island" Then
            Return "BV"
        ElseIf countryName = "Brazil" Then
            ' None of the literal branches computes a code from the letters of the name. Each code
            ' is written out by hand, so a new country needs both an exact name and an explicit
            ' code added as a new ElseIf.
            Return "BR"
        ElseIf countryName = "British Indian Ocean Territory" Then
            Return "IO"
        ElseIf countryName = "Brunei Darussalam" Then
            Return "BN"
        ElseIf countryName = "Bulgaria" Then
            Return "BG"
        ElseIf countryName = "Burkina Faso" Then
            Return "BF"
        ElseIf countryName = "Burundi" Then
            Return "BI"
        ElseIf countryName = "Cambodia" Then
            Return "KH"
        ElseIf countryName = "Cameroon" Then
            Return "CM"
        ElseIf countryName = "Canada" Then
            Return "CA"
        ElseIf countryName = "Cape Verde" Then
            Return "CV"
        ElseIf countryName = "Cayman Islands" Then
            Return "KY"
        ElseIf countryName = "Central African Republic" Then
            Return "CF"
        ElseIf countryName = "Chad" Then
            Return "TD"
        ElseIf countryName = "Chile" Then
            Return "CL"
        ElseIf countryName = "China" Then
            Return "CN"
        ElseIf countryName = "Christmas Island" Then
            Return "CX"
        ElseIf countryName = "Cocos (Keeling) Islands" Then
            ' The parentheses and the space before them are part of the required text. "Cocos
            ' Islands" or "Cocos (Keeling) islands" falls through every later branch and ends with
            ' the empty-string result.
            Return "CC"
        ElseIf countryName = "Colombia" Then
            Return "CO"
        ElseIf countryName = "Comoros" Then
            Return "KM"
        ElseIf countryName = "Congo" Then
            ' Whole-string equality keeps this short name from capturing longer ones that begin
            ' with it. A longer input that starts with "Congo" fails here and is still compared
            ' against every later entry.
            Return "CG"
        ElseIf countryName = "Cook Islands" Then
            Return "CK"
        ElseIf countryName = "Costa Rica" Then
            Return "CR"
        ElseIf countryName = StringTable.ReadString(1584) Then
            ' Both the name and the code in this branch come from StringTable.ReadString rather
            ' than from literals. The name is read again on each call that gets this far, before
            ' the comparison is made. In every table-backed pair in this method, the code's id is
            ' the name's id minus 5 (1584 and 1579 here). Any new pair added to the table should
            ' keep that pairing.
            Return StringTable.ReadString(1579)
        ElseIf countryName = StringTable.ReadString(1616) Then
            ' The same table-backed pattern applies here: the name is read by id 1616 and
            ' compared, and the code is returned from id 1611. Until this branch matches, the
            ' code's id is never read.
            Return StringTable.ReadString(1611)
        ElseIf countryName = "Cuba" Then
            Return "CU"
        ElseIf countryName = "Cyprus" Then
            Return "CY"
        ElseIf countryName = "Czech Republic" Then
            Return "CZ"
        ElseIf countryName = "Denmark" Then
            Return "DK"
        ElseIf countryName = "Djibouti" Then
            Return "DJ"
        ElseIf countryName = "Dominica" Then
            Return "DM"
        ElseIf countryName = "Dominican Republic" Then
            ' "Dominica" is tested first and needs the whole string to match, so "Dominican
            ' Republic" passes it untouched and is caught here. Reordering these two branches
            ' would not change either result.
            Return "DO"
        ElseIf countryName = "East Timor" Then
            ' The code returned for this name is "TL", which shares no initial letter with it.
            ' Hand-written codes like this one are why a name's first letters cannot be used to
            ' predict the result.
            Return "TL"
        ElseIf countryName = "Ecuador" Then
            Return "EC"
        ElseIf countryName = "Egypt" Then
            Return "EG"
        ElseIf countryName = "El Salvador" Then
            Return "SV"
        ElseIf countryName = "Equatorial Guinea" Then
            Return "GT"
        ElseIf countryName = "Eritrea" Then
            Return "ER"
        ElseIf countryName = "Estonia" Then
            Return "EE"
        ElseIf countryName = "Ethiopia" Then
            Return "ET"
        ElseIf countryName = StringTable.ReadString(2046) Then
            ' A name held in the table is compared in its place in the chain like any literal. An
            ' input that only matches a later entry still causes this ReadString call and the
            ' comparison before moving on.
            Return StringTable.ReadString(2041)
        ElseIf countryName = "Faroe Islands" Then
            Return "FO"
        ElseIf countryName = "Fiji" Then
            Return "FJ"
        ElseIf countryName = "Finland" Then
            Return "FI"
        ElseIf countryName = "France" Then
            Return "FR"
        ElseIf countryName = "French Guiana" Then
            Return "GF"
        ElseIf countryName = "French Polynesia" Then
            Return "PF"
        ElseIf countryName = "French Southern Territories" Then
            Return "TF"
        ElseIf countryName = "Gabon" Then
            Return "GA"
        ElseIf countryName = "Gambia" Then
            Return "GM"
        ElseIf countryName = "Georgia" Then
            Return "GE"
        ElseIf countryName = "Germany" Then
            ' "Germany" returns "DE" rather than letters taken from the English name. Code that
            ' parses or validates the result should accept the returned pair as given and not
            ' derive it from countryName.
            Return "DE"
        ElseIf countryName = "Ghana" Then
            Return "GH"
        ElseIf countryName = "Gibraltar" Then
            Return "GI"
        ElseIf countryName = "Greece" Then
            Return "GR"
        ElseIf countryName = "Greenland" Then
            Return "GL"
        ElseIf countryName = "Grenada" Then
            Return "GD"
        ElseIf countryName = "Guadeloupe" Then
            Return "GP"
        ElseIf countryName = "Guam" Then
            Return "GU"
        ElseIf countryName = "Guatemala" Then
            Return "GT"
        ElseIf countryName = "Guinea" Then
            Return "GN"
        ElseIf countryName = "Guinea-Bissau" Then
            ' As with Dominica, the shorter "Guinea" entry above cannot swallow this hyphenated
            ' name, because only an exact full-string match returns. "Guinea Bissau" with a space
            ' instead of the hyphen matches neither branch.
            Return "GW"
        ElseIf countryName = "Guyana" Then
            Return "GY"
        ElseIf countryName = "Haiti" Then
            Return "HT"
        ElseIf countryName = StringTable.ReadString(2644) Then
            ' Two table-backed branches follow in sequence, and each one reads the table on every
            ' pass through it. A lookup that reaches Honduras has already performed both of these
            ' name reads.
            Return StringTable.ReadString(2639)
        ElseIf countryName = StringTable.ReadString(2704) Then
            Return StringTable.ReadString(2699)
        ElseIf countryName = "Honduras" Then
            Return "HN"
        ElseIf countryName = "Hong Kong" Then
            Return "HK"
        ElseIf countryName = "Hungary" Then
            Return "HU"
        ElseIf countryName = StringTable.ReadString(2834) Then
            Return StringTable.ReadString(2829)
        ElseIf countryName = "India" Then
            Return "IN"
        ElseIf countryName = "Indonesia" Then
            Return "ID"
        ElseIf countryName = StringTable.ReadString(2896) Then
            Return StringTable.ReadString(2891)
        ElseIf countryName = "Iraq" Then
            Return "IQ"
        ElseIf countryName = "Ireland" Then
            Return "IE"
        ElseIf countryName = "Israel" Then
            Return "IL"
        ElseIf countryName = "Italy" Then
            Return "IT"
        ElseIf countryName = "Jamaica" Then
            Return "JM"
        ElseIf countryName = "Japan" Then
            Return "JP"
        ElseIf countryName = "Jordan" Then
            Return "JO"
        ElseIf countryName = "Kazakhstan" Then
            Return "KZ"
        ElseIf countryName = "Kenya" Then
            Return "KE"
        ElseIf countryName = "Kiribati" Then
            Return "KI"
        ElseIf countryName = StringTable.ReadString(3140) Then
            ' These two adjacent table-backed entries follow the same id pattern, 3140/3135 and
            ' 3202/3197. The name read is always compared first, and the code read happens only on
            ' a match.
            Return StringTable.ReadString(3135)
        ElseIf countryName = StringTable.ReadString(3202) Then
            Return StringTable.ReadString(3197)
        ElseIf countryName = "Kuwait" Then
            Return "KW"
        ElseIf countryName = "Kyrgyzstan" Then
            Return "KG"
        ElseIf countryName = StringTable.ReadString(3288) Then
            Return StringTable.ReadString(3283)
        ElseIf countryName = "Latvia" Then
            Return "LV"
        ElseIf countryName = "Lebanon" Then
            Return "LB"
        ElseIf countryName = "Lesotho" Then
            Return "LS"
        ElseIf countryName = "Liberia" Then
            Return "LR"
        ElseIf countryName = StringTable.ReadString(3422) Then
            Return StringTable.ReadString(3417)
        ElseIf countryName = "Liechtenstein" Then
            Return "LI"
        ElseIf countryName = "Lithuania" Then
            Return "LT"
        ElseIf countryName = "Luxembourg" Then
            Return "LU"
        ElseIf countryName = "Macau" Then
            Return "MO"
        ElseIf countryName = "Macedonia" Then
            Return "MK"
        ElseIf countryName = "Madagascar" Then
            Return "MG"
        ElseIf countryName = "Malawi" Then
            Return "MW"
        ElseIf countryName = "Malaysia" Then
            Return "MY"
        ElseIf countryName = "Maldives" Then
            Return "MV"
        ElseIf countryName = "Mali" Then
            Return "ML"
        ElseIf countryName = "Malta" Then
            Return "MT"
        ElseIf countryName = "Marshall Islands" Then
            Return "MH"
        ElseIf countryName = "Martinique" Then
            Return "MQ"
        ElseIf countryName = "Mauritania" Then
            Return "MR"
        ElseIf countryName = "Mauritius" Then
            Return "MU"
        ElseIf countryName = "Mayotte" Then
            Return "YT"
        ElseIf countryName = "Mexico" Then
            Return "MX"
        ElseIf countryName = StringTable.ReadString(3864) Then
            Return StringTable.ReadString(3859)
        ElseIf countryName = StringTable.ReadString(3926) Then
            Return StringTable.ReadString(3921)
        ElseIf countryName = "Monaco" Then
            Return "MC"
        ElseIf countryName = "Mongolia" Then
            Return "MN"
        ElseIf countryName = "Montserrat" Then
            Return "MS"
        ElseIf countryName = "Morocco" Then
            Return "MA"
        ElseIf countryName = "Mozambique" Then
            Return "MZ"
        ElseIf countryName = "Myanmar" Then
            Return "MM"
        ElseIf countryName = "Namibia" Then
            Return "NA"
        ElseIf countryName = "Nauru" Then
            Return "NR"
        ElseIf countryName = "Nepal" Then
            Return "NP"
        ElseIf countryName = "Netherlands" Then
            Return "NL"
        ElseIf countryName = "Netherlands Antilles" Then
            ' "Netherlands" is tested just before this entry, but equality on the whole string
            ' keeps "Netherlands Antilles" from returning "NL". The input reaches this branch and
            ' gets "AN".
            Return "AN"
        ElseIf countryName = "New Caledonia" Then
            Return "NC"
        ElseIf countryName = "New Zealand" Then
            Return "NZ"
        ElseIf countryName = "Nicaragua" Then
            Return "NI"
        ElseIf countryName = "Niger" Then
            ' "Niger" and "Nigeria" are distinguished only because equality is exact. "Nigeria"
            ' fails "Niger" and matches the next branch, which returns "NG" instead of "NE".
            Return "NE"
        ElseIf countryName = "Nigeria" Then
            Return "NG"
        ElseIf countryName = "Niue" Then
            Return "NU"
        ElseIf countryName = "Norfolk Island" Then
            Return "NF"
        ElseIf countryName = "Northern Mariana Islands" Then
            Return "MP"
        ElseIf countryName = "Norway" Then
            Return "NO"
        ElseIf countryName = "Oman" Then
            Return "OM"
        ElseIf countryName = "Pakistan" Then
            Return "PK"
        ElseIf countryName = "Palau" Then
            Return "PW"
        ElseIf countryName = "Panama" Then
            Return "PA"
        ElseIf countryName = "Papua New Guinea" Then
            Return "PG"
        ElseIf countryName = "Paraguay" Then
            Return "PY"
        ElseIf countryName = "Peru" Then
            Return "PE"
        ElseIf countryName = "Philippines" Then
            Return "PH"
        ElseIf countryName = "Pitcairn" Then
            Return "PN"
        ElseIf countryName = "Poland" Then
            Return "PL"
        ElseIf countryName = "Portugal" Then
            Return "PT"
        ElseIf countryName = "Puerto Rico" Then
            Return "PR"
        ElseIf countryName = "Qatar" Then
            Return "QA"
        ElseIf countryName = "Reunion" Then
            Return "RE"
        ElseIf countryName = "Romania" Then
            Return "RO"
        ElseIf countryName = "Russian Federation" Then
            ' Only the long form in this entry matches. "Russia" alone is not listed anywhere in
            ' the chain, so it reaches the end and returns String.Empty.
            Return "RU"
        ElseIf countryName = "Rwanda" Then
            Return "RW"
        ElseIf countryName = StringTable.ReadString(4850) Then
            Return StringTable.ReadString(4845)
        ElseIf countryName = "Saint Lucia" Then
            ' This entry spells out "Saint", while the St. Helena and St. Pierre entries below use
            ' "St." with a period. Normalising one form to the other before calling would break
            ' whichever entries use the other spelling.
            Return "LC"
        ElseIf countryName = StringTable.ReadString(4928) Then
            Return StringTable.ReadString(4923)
        ElseIf countryName = "Samoa" Then
            Return "WS"
        ElseIf countryName = "San Marino" Then
            Return "SM"
        ElseIf countryName = "Sao Tome and Principe" Then
            ' Here "and" is lower case, unlike "Antigua And Barbuda" and "Trinidad And Tobago".
            ' The capitalisation of "and" differs from entry to entry, so callers cannot rely on a
            ' single title-case rule.
            Return "ST"
        ElseIf countryName = "Saudi Arabia" Then
            Return "SA"
        ElseIf countryName = "Senegal" Then
            Return "SN"
        ElseIf countryName = "Seychelles" Then
            Return "SC"
        ElseIf countryName = "Sierra Leone" Then
            Return "SL"
        ElseIf countryName = "Singapore" Then
            Return "SG"
        ElseIf countryName = StringTable.ReadString(5212) Then
            Return StringTable.ReadString(5207)
        ElseIf countryName = "Slovenia" Then
            Return "SI"
        ElseIf countryName = "Solomon Islands" Then
            Return "SB"
        ElseIf countryName = "Somalia" Then
            Return "SO"
        ElseIf countryName = "South Africa" Then
            Return "ZA"
        ElseIf countryName = StringTable.ReadString(5378) Then
            ' A table-backed name sits between literal entries. Anything that matches none of the
            ' earlier names triggers this read and comparison before "Spain" is tried.
            Return StringTable.ReadString(5373)
        ElseIf countryName = "Spain" Then
            Return "ES"
        ElseIf countryName = "Sri Lanka" Then
            Return "LK"
        ElseIf countryName = "St. Helena" Then
            Return "SH"
        ElseIf countryName = "St. Pierre and Miquelon" Then
            Return "PM"
        ElseIf countryName = "Sudan" Then
            Return "SD"
        ElseIf countryName = "Suriname" Then
            Return "SR"
        ElseIf countryName = StringTable.ReadString(5600) Then
            Return StringTable.ReadString(5595)
        ElseIf countryName = "Swaziland" Then
            Return "SZ"
        ElseIf countryName = "Sweden" Then
            Return "SE"
        ElseIf countryName = "Switzerland" Then
            ' "Switzerland" maps to "CH", another hand-written code unrelated to the English
            ' name's initials.
            Return "CH"
        ElseIf countryName = StringTable.ReadString(5732) Then
            Return StringTable.ReadString(5727)
        ElseIf countryName = "Taiwan" Then
            Return "TW"
        ElseIf countryName = "Tajikistan" Then
            Return "TJ"
        ElseIf countryName = StringTable.ReadString(5822) Then
            Return StringTable.ReadString(5817)
        ElseIf countryName = "Thailand" Then
            Return "TH"
        ElseIf countryName = "Togo" Then
            Return "TG"
        ElseIf countryName = "Tokelau" Then
            Return "TK"
        ElseIf countryName = "Tonga" Then
            Return "TO"
        ElseIf countryName = "Trinidad And Tobago" Then
            Return "TT"
        ElseIf countryName = "Tunisia" Then
            Return "TN"
        ElseIf countryName = "Turkey" Then
            Return "TR"
        ElseIf countryName = "Turkmenistan" Then
            Return "TM"
        ElseIf countryName = "Turks And Caicos Islands" Then
            Return "TC"
        ElseIf countryName = "Tuvalu" Then
            Return "TV"
        ElseIf countryName = "Uganda" Then
            Return "UG"
        ElseIf countryName = "Ukraine" Then
            Return "UA"
        ElseIf countryName = "United Arab Emirates" Then
            Return "AE"
        ElseIf countryName = "United Kingdom" Then
            Return "GB"
        ElseIf countryName = "United States" Then
            ' Only this exact phrase returns "US". Abbreviations or longer forms of the name are
            ' not listed in this method and produce the empty-string result.
            Return "US"
        ElseIf countryName = StringTable.ReadString(6290) Then
            ' This is the last table-backed pair before the U-to-Z literals. Its code is read from
            ' id 6285, five below the name's id 6290.
            Return StringTable.ReadString(6285)
        ElseIf countryName = "Uruguay" Then
            Return "UY"
        ElseIf countryName = "Uzbekistan" Then
            Return "UZ"
        ElseIf countryName = "Vanuatu" Then
            Return "VU"
        ElseIf countryName = "Venezuela" Then
            Return "VE"
        ElseIf countryName = "Viet Nam" Then
            Return "VN"
        ElseIf countryName = "Virgin Islands (British)" Then
            ' The parenthetical qualifier is the only thing that tells these two island entries
            ' apart. "Virgin Islands" without it matches neither branch and falls through to
            ' String.Empty.
            Return "VG"
        ElseIf countryName = "Virgin Islands (U.S.)" Then
            Return "VI"
        ElseIf countryName = "Wallis And Futuna Islands" Then
            Return "WF"
        ElseIf countryName = "Western Sahara" Then
            Return "EH"
        ElseIf countryName = "Yemen" Then
            Return "YE"
        ElseIf countryName = StringTable.ReadString(6662) Then
            ' Two more table-backed entries come in sequence here, so a lookup for Zambia or
            ' Zimbabwe reads both of these names from the table first.
            Return StringTable.ReadString(6657)
        ElseIf countryName = StringTable.ReadString(6688) Then
            Return StringTable.ReadString(6683)
        ElseIf countryName = "Zambia" Then
            Return "ZM"
        ElseIf countryName = "Zimbabwe" Then
            ' This is the final comparison. It runs only after every earlier literal and
            ' table-backed test has failed, so this input pays the full cost of the chain. Its
            ' result is "ZW", while any other unmatched input continues past End If.
            Return "ZW"
        End If
        ' An input that matches none of the names ends here and gets String.Empty, not Nothing.
        ' Such input includes a misspelling, a different case, or a name missing from the list.
        ' Callers should test for an empty string to detect a failed lookup.
        Return String.Empty
    End Function

End Class

End Namespace
