Friend Class VersionInfo

    '_______________________________
    '
    ' Edit here the following settings to adjust to new Inventor/ApprenticeServer versions.
    ' Increasing Assembly version will disable Solid 3d optimization for appserver.tst.
    '_______________________________

    ' at least 29.0.15198.0000 currently - it was assigned 23.0.0.0 once because of bug
    Public Const AssemblyVersion As String = "29.0.16200.0000" ' assembly version changes e.g. with each Inventor 2023 api.beta release

    ''' <summary>
    ''' The year and the major number are separate constants, so both must be edited together when
    ''' the version moves. Const values are copied into each compiled caller, so callers must be
    ''' rebuilt to see a change.
    ''' </summary>
    Public Const ProductVersionYear As String = "2025"
    ''' <summary>
    ''' This is held as text rather than a number, so joining it into a version string needs no
    ''' conversion, but any numeric comparison needs an explicit parse by the caller.
    ''' </summary>
    Public Const ProductVersionNumberMajor As String = "29"

    ''' <summary>
    ''' There is one constant per starting year, so each caller picks the notice matching its own
    ''' first year without building the string at run time. The text itself, not the name, is what
    ''' gets shown.
    ''' </summary>
    Public Const CopyRightFrom1996 As String = "Copyright © 1996–2024 Contoso Ltd."
    Public Const CopyRightFrom1997 As String = "Copyright © 1997–2024 Contoso Ltd."
    Public Const CopyRightFrom1998 As String = "Copyright © 1998–2024 Contoso Ltd."
    Public Const CopyRightFrom1999 As String = "Copyright © 1999–2024 Contoso Ltd."
    Public Const CopyRightFrom2000 As String = "Copyright © 2000–2024 Contoso Ltd."
    Public Const CopyRightFrom2001 As String = "Copyright © 2001–2024 Contoso Ltd."
    Public Const CopyRightFrom2002 As String = "Copyright © 2002–2024 Contoso Ltd."
    Public Const CopyRightFrom2003 As String = "Copyright © 2003–2024 Contoso Ltd."
    Public Const CopyRightFrom2004 As String = "Copyright © 2004–2024 Contoso Ltd."
    Public Const CopyRightFrom2005 As String = "Copyright © 2005–2024 Contoso Ltd."
    Public Const CopyRightFrom2006 As String = "Copyright © 2006–2024 Contoso Ltd."
    Public Const CopyRightFrom2007 As String = "Copyright © 2007–2024 Contoso Ltd."
    Public Const CopyRightFrom2008 As String = "Copyright © 2008–2024 Contoso Ltd."
    Public Const CopyRightFrom2009 As String = "Copyright © 2009–2024 Contoso Ltd."
    Public Const CopyRightFrom2010 As String = "Copyright © 2010–2024 Contoso Ltd."
    Public Const CopyRightFrom2011 As String = "Copyright © 2011–2024 Contoso Ltd."
    Public Const CopyRightFrom2012 As String = "Copyright © 2012–2024 Contoso Ltd."
    Public Const CopyRightFrom2013 As String = "Copyright © 2013–2024 Contoso Ltd."
    Public Const CopyRightFrom2014 As String = "Copyright © 2014–2024 Contoso Ltd."
    Public Const CopyRightFrom2015 As String = "Copyright © 2015–2024 Contoso Ltd."
    Public Const CopyRightFrom2016 As String = "Copyright © 2016–2024 Contoso Ltd."
    Public Const CopyRightFrom2017 As String = "Copyright © 2017–2024 Contoso Ltd."
    ''' <summary>
    ''' From here on, each constant holds the same single-year notice rather than a span beginning
    ''' at the year in its name.
    ''' </summary>
    Public Const CopyRightFrom2018 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2019 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2020 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2021 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2022 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2023 As String = "Copyright © 2024 Contoso Ltd."
    Public Const CopyRightFrom2024 As String = "Copyright © 2024 Contoso Ltd."

    ''' <summary>
    ''' This private, empty constructor stops any instance from being created outside the class.
    ''' </summary>
    Private Sub New()
    End Sub

End Class
