''' <summary>
''' Booking-group set-up behind Application.CreateBookingGroupTable and
''' CreateNewBussinesYearTable. The profile (def_egrp, one row per number and language) is the
''' template of the booking groups (anl_egrp) that each business year holds.
''' </summary>
Friend Module AppExtensions

    ''' <summary>
    ''' Saves the booking groups of the current year as the profile in the user's language.
    ''' Numbers the profile already has are left as they are.
    ''' </summary>
    Friend Function CreateBookingGroupProfile(app As Application) As Boolean
        Dim lang = If(app.GetLanguageCode(), "D")
        For Each grp In app.BookingGroups.ToList()
            If app.BookingGroupProfiles.ItemByUk(grp.Number, lang) Is Nothing Then
                Dim prf = app.BookingGroupProfiles.AddNew()
                prf.Number = grp.Number
                prf.Language = lang
                prf.Name = grp.Name
                prf.Type = grp.Type
            End If
        Next
        Return app.BookingGroupProfiles.Save(False)
    End Function

    ''' <summary>
    ''' Fills the booking groups of the selected (new) business year from the profile in the
    ''' user's language. Numbers the year already has are left as they are.
    ''' </summary>
    Friend Function CreateNewBussinesYear(app As Application) As Boolean
        Dim lang = If(app.GetLanguageCode(), "D")
        For Each prf In app.BookingGroupProfiles.Where(Function(itm) String.Equals(itm.Language, lang)).ToList()
            If app.BookingGroups.ItemByUk(prf.Number) Is Nothing Then
                Dim grp = app.BookingGroups.AddNew()
                grp.Number = prf.Number
                grp.Name = prf.Name
                grp.Type = prf.Type
                grp.SortNr = prf.Number
            End If
        Next
        Return app.BookingGroups.Save(False)
    End Function

End Module
