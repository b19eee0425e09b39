''' <summary>
''' The 50 states and DC: their two-letter codes and full names, in the same order.
''' </summary>
<Serializable()> Public Class StateCodeNames
    Public StateCodes As New List(Of String)({"AL", "AK", "AZ", "AR", "CA", "CO", "CT", "DC", "DE", "FL", "GA", "HI", "ID", "IL", "IN", "IA", "KS", "KY",
        "LA", "ME", "MD", "MA", "MI", "MN", "MS", "MO", "MT", "NE", "NV", "NH", "NJ", "NM", "NY", "NC", "ND", "OH", "OK", "OR", "PA", "RI", "SC",
        "SD", "TN", "TX", "UT", "VT", "VA", "WA", "WV", "WI", "WY"})
    Public StatesFullNames As New List(Of String)({"Alabama", "Alaska", "Arizona", "Arkansas", "California", "Colorado", "Connecticut",
        "District of Columbia", "Delaware", "Florida", "Georgia", "Hawaii", "Idaho", "Illinois", "Indiana", "Iowa", "Kansas", "Kentucky",
        "Louisiana", "Maine", "Maryland", "Massachusetts", "Michigan", "Minnesota", "Mississippi", "Missouri", "Montana", "Nebraska", "Nevada",
        "New Hampshire", "New Jersey", "New Mexico", "New York", "North Carolina", "North Dakota", "Ohio", "Oklahoma", "Oregon", "Pennsylvania",
        "Rhode Island", "South Carolina", "South Dakota", "Tennessee", "Texas", "Utah", "Vermont", "Virginia", "Washington", "West Virginia",
        "Wisconsin", "Wyoming"})

    ''' <summary>
    ''' The upper-case code of a full state name; "" for an unknown name.
    ''' </summary>
    Public Function getStateID(ByVal fullName As String) As String
        Dim k As Integer = StatesFullNames.IndexOf(fullName)
        Return If(k < 0, "", StateCodes(k))
    End Function
End Class
