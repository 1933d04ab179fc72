Namespace My.Resources
    ''' <summary>
    ''' The program's images, as blank placeholders, and its icon (logo.ico, a blank placeholder,
    ''' embedded).
    ''' </summary>
    <HideModuleName()>
    Friend Module Resources
        ''' <summary>
        ''' Each call builds a new bitmap of the given size in pixels with every pixel zero, so each
        ''' property getter hands its caller a separate image that the caller owns and may dispose.
        ''' </summary>
        Private Function Blank(ByVal width As Integer, ByVal height As Integer) As Bitmap
            Return New Bitmap(width, height)
        End Function

        ''' <summary>
        ''' The manifest name must match the embedded file's name exactly. A new Icon is built on
        ''' every read, and each dialog (frmAbout, frmCDBurner, frmCDRipper) sets its own window
        ''' icon from it.
        ''' </summary>
        Friend ReadOnly Property logo As Icon
            Get
                Return New Icon(GetType(Resources).Assembly.GetManifestResourceStream("logo.ico"))
            End Get
        End Property

        ''' <summary>
        ''' bottombg, mainbg and topbg share the width 464, so a layout that stacks them lines up;
        ''' changing one width means changing all three.
        ''' </summary>
        Friend ReadOnly Property bottombg As Bitmap
            Get
                Return Blank(464, 3)
            End Get
        End Property

        Friend ReadOnly Property mainbg As Bitmap
            Get
                Return Blank(464, 574)
            End Get
        End Property

        ''' <summary>
        ''' myForm_Topbo and myTab_Form_Controll_BG are 454 wide, 10 pixels narrower than the
        ''' 464-wide backgrounds.
        ''' </summary>
        Friend ReadOnly Property myForm_Topbo As Bitmap
            Get
                Return Blank(454, 23)
            End Get
        End Property

        Friend ReadOnly Property topbg As Bitmap
            Get
                Return Blank(464, 23)
            End Get
        End Property

        Friend ReadOnly Property myTab_Form_Controll_BG As Bitmap
            Get
                Return Blank(454, 40)
            End Get
        End Property

        ''' <summary>
        ''' titlebg, 133 by 25, is the only image with a size of its own.
        ''' </summary>
        Friend ReadOnly Property titlebg As Bitmap
            Get
                Return Blank(133, 25)
            End Get
        End Property

        ''' <summary>
        ''' loading is a 32 by 32 square, twice the size of the menu icons.
        ''' </summary>
        Friend ReadOnly Property loading As Bitmap
            Get
                Return Blank(32, 32)
            End Get
        End Property

        ''' <summary>
        ''' close1, close2 and close3 all share one size, 17 by 16, so any of them can replace
        ''' another in the same place without moving the layout.
        ''' </summary>
        Friend ReadOnly Property close1 As Bitmap
            Get
                Return Blank(17, 16)
            End Get
        End Property

        Friend ReadOnly Property close2 As Bitmap
            Get
                Return Blank(17, 16)
            End Get
        End Property

        Friend ReadOnly Property close3 As Bitmap
            Get
                Return Blank(17, 16)
            End Get
        End Property

        ''' <summary>
        ''' min1, min2 and min3 use the same 17 by 16 size as the close images.
        ''' </summary>
        Friend ReadOnly Property min1 As Bitmap
            Get
                Return Blank(17, 16)
            End Get
        End Property

        Friend ReadOnly Property min2 As Bitmap
            Get
                Return Blank(17, 16)
            End Get
        End Property

        Friend ReadOnly Property min3 As Bitmap
            Get
                Return Blank(17, 16)
            End Get
        End Property

        ''' <summary>
        ''' The menu images from here down to menu_about are all 16 by 16.
        ''' </summary>
        Friend ReadOnly Property options As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property menu_convert As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property recording_edit As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property audio_cd As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property menu_cd_burn As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property tag_blue_edit As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property menu_help As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property menu_about As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        ''' <summary>
        ''' The four group images that follow are all 16 by 16 too.
        ''' </summary>
        Friend ReadOnly Property NORMALGROUPEXPAND As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property NORMALGROUPEXPANDHOT As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property NORMALGROUPCOLLAPSE As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property

        Friend ReadOnly Property NORMALGROUPCOLLAPSEHOT As Bitmap
            Get
                Return Blank(16, 16)
            End Get
        End Property
    End Module
End Namespace
