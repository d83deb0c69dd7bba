' Report is an abstract base for reports that a subclass renders into a C1PrintDocument through
' MakeDoc. The public constructor stores the shared global object, loads the "BrisaLin" report
' settings into a ClsFormat, then calls loadPics to load the two logo images. loadPics can show
' message boxes, can rewrite and save the company logo path, and records whether loading worked in
' SuccessfullyLoaded. Subclasses read the images, header and footer heights, grid, owner and farm
' names through the properties below.
Option Strict On
Option Explicit On

Imports ElriDor
Imports System.Windows.Forms

Public MustInherit Class Report
    ''' <summary>
    ''' Only the public constructor creates this object. After the parameterless constructor it
    ''' stays Nothing until Formatting is set.
    ''' </summary>
    Protected moFormatObj As ClsFormat

    Private _picBrisaLin As System.Drawing.Image
    Private _picCoLogo As System.Drawing.Image

    Private _headerHeight As Double
    Private _footerHeight As Double
    ''' <summary>
    ''' Starts at -1 until a caller or an override sets HiddenColumns.
    ''' </summary>
    Private _hiddenColumns As Int32 = -1
    Private _ownerName As String = ""
    Private _farmName As String = ""
    Private _grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Private _isExporting As Boolean
    Private _successfullyLoaded As Boolean

    ''' <summary>
    ''' This constructor skips the global assignment, the formatting load and loadPics. Both images
    ''' stay Nothing and SuccessfullyLoaded stays False.
    ''' </summary>
    Protected Sub New()
    End Sub
    Public Sub New(ByRef glob As clsGlobal)
        ' This must run before loadPics, which reads Settings.LogoPath from this global object.
        ElriDorclsGlobal_definst = glob

        moFormatObj = New ClsFormat
        moFormatObj.GetReportsettings("BrisaLin")

        loadPics()
    End Sub


    ''' <summary>
    ''' The base CleanUp does nothing; subclasses override it to add their own cleanup.
    ''' </summary>
    Public Overridable Sub CleanUp()
    End Sub
    Private Sub loadPics()

        Dim strRSLogo As String = Application.StartupPath & "\Images\BrisaLinRep.bmp"
        Dim strCoLogo As String = ElriDorclsGlobal_definst.Settings.LogoPath

        ' The flag starts True and each failure branch sets it False. A missing company logo does
        ' not count as a failure, so the result is True only when the BrisaLin logo exists, its
        ' hash matches and nothing throws.
        Dim successfullyLoaded As Boolean = True

        Try
            If IO.File.Exists(strRSLogo) = True Then

                ' The BrisaLin logo is used only if its MD5 matches this fixed value. On a mismatch
                ' neither image is loaded.
                If clsGlobal.MD5CalcFile(strRSLogo) = "63d71daad67fa9d3bdf2aede912d1ba7" Then
                    'Good!
                    _picBrisaLin = System.Drawing.Bitmap.FromFile(strRSLogo)

                    'Check for company logo
                    If IO.File.Exists(strCoLogo) = True Then
                        _picCoLogo = System.Drawing.Bitmap.FromFile(strCoLogo)
                    Else
                        'Reset the logo!
                        MessageBox.Show(TranslateIfNecessary("BrisaLin cannot find your company's logo file at:") & Environment.NewLine & _
                                        strCoLogo & Environment.NewLine & TranslateIfNecessary("BrisaLin has reset your logo to the default BrisaLin logo file."), TranslateIfNecessary("CalroMex"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        ' A missing company logo is replaced with the BrisaLin logo, so PicCoLogo
                        ' is never left Nothing on this path.
                        _picCoLogo = System.Drawing.Bitmap.FromFile(strRSLogo)

                        ' The fallback path is saved, so a later load finds the BrisaLin file at
                        ' LogoPath and does not show this message again.
                        ElriDorclsGlobal_definst.Settings.LogoPath = strRSLogo
                        ElriDorclsGlobal_definst.Settings.Save()
                    End If
                    
                Else
                    MessageBox.Show(TranslateIfNecessary("BrisaLin has determined that the BrisaLin logo has been changed.") & Environment.NewLine & TranslateIfNecessary("Please change this logo back to the BrisaLin logo or if this is not possible, then please reinstall BrisaLin before attempting to print the reports."), _
                                    TranslateIfNecessary("CalroMex"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    successfullyLoaded = False
                End If
            Else
                MessageBox.Show(TranslateIfNecessary("BrisaLin cannot find the BrisaLin logo file.") & Environment.NewLine & TranslateIfNecessary("Please reinstall BrisaLin before retrying to print reports."), TranslateIfNecessary("CalroMex"), _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                successfullyLoaded = False
            End If

        Catch ex As Exception
            ' Any exception here, including an unreadable image file, is logged rather than
            ' thrown. _picBrisaLin may already be set even though the load is marked failed.
            clsGlobal.RecordError("Error in loadPics. Error message:" & Environment.NewLine & ex.ToString, MsgBoxStyle.Critical)
            successfullyLoaded = False
        End Try
        ' The field is written once, after the Try block, so readers never see a half-finished
        ' value.
        _successfullyLoaded = successfullyLoaded
    End Sub


    Public Property OwnerName() As String
        Get
            Return _ownerName
        End Get
        Set(ByVal value As String)
            _ownerName = value
        End Set
    End Property
    Public Property FarmName() As String
        Get
            Return _farmName
        End Get
        Set(ByVal value As String)
            _farmName = value
        End Set
    End Property

    Public Overridable Property HiddenColumns() As Int32
        Get
            Return _hiddenColumns
        End Get
        Set(ByVal value As Int32)
            _hiddenColumns = value
        End Set
    End Property
    Public Property Grid() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Get
            Return _grid
        End Get
        Set(ByVal value As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
            _grid = value
        End Set
    End Property
    ''' <summary>
    ''' Every concrete report must supply MakeDoc, which receives the preview document to fill and
    ''' returns a String.
    ''' </summary>
    Public MustOverride Function MakeDoc(ByVal doc As C1.C1Preview.C1PrintDocument) As String

    Public Property Formatting() As ClsFormat
        Get
            Return moFormatObj
        End Get
        Set(ByVal value As ClsFormat)
            moFormatObj = value
        End Set
    End Property
    Public Property IsExporting() As Boolean
        Get
            Return _isExporting
        End Get
        Set(ByVal value As Boolean)
            _isExporting = value
        End Set
    End Property
    ''' <summary>
    ''' The setter is public, so a caller can overwrite the result that loadPics recorded.
    ''' </summary>
    Public Property SuccessfullyLoaded() As Boolean
        Get
            Return _successfullyLoaded
        End Get
        Set(ByVal value As Boolean)
            _successfullyLoaded = value
        End Set
    End Property
    ''' <summary>
    ''' This is Nothing when the BrisaLin file was missing or its hash did not match. Derived
    ''' reports should check for Nothing before drawing it.
    ''' </summary>
    Protected Property PicBrisaLin() As System.Drawing.Image
        Get
            Return _picBrisaLin
        End Get
        Set(ByVal value As System.Drawing.Image)
            _picBrisaLin = value
        End Set
    End Property
    ''' <summary>
    ''' This is Nothing whenever PicBrisaLin was not loaded, because the company logo is only read
    ''' after the hash check passes.
    ''' </summary>
    Protected Property PicCoLogo() As System.Drawing.Image
        Get
            Return _picCoLogo
        End Get
        Set(ByVal value As System.Drawing.Image)
            _picCoLogo = value
        End Set
    End Property
    ''' <summary>
    ''' HeaderHeight and FooterHeight start at 0. No code in this class sets them, so derived
    ''' reports assign them.
    ''' </summary>
    Protected Property HeaderHeight() As Double
        Get
            Return _headerHeight
        End Get
        Set(ByVal value As Double)
            _headerHeight = value
        End Set
    End Property
    Protected Property FooterHeight() As Double
        Get
            Return _footerHeight
        End Get
        Set(ByVal value As Double)
            _footerHeight = value
        End Set
    End Property
    
End Class
