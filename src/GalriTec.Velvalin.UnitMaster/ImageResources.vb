' Blank placeholders for the logos the main form shows; the artwork is not part of these sources.
Friend Module ImageResources

    Friend ReadOnly Property velvalin_NEW_logo_WHITE As Image = New Bitmap(1, 1)
    Friend ReadOnly Property renletro_72553f8f6f61367528f00422928013c0 As Image = New Bitmap(1, 1)
    Friend ReadOnly Property RenleTroRFIDLogo255x133 As Image = New Bitmap(1, 1)

End Module
