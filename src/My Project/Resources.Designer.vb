'------------------------------------------------------------------------------
' The typed access to the project's own resources (Resources.resx beside this file): images as
' Bitmap, WAV sounds as streams for My.Computer.Audio.Play.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Statki.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property tlo1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tlo1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tlo2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tlo2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tlo3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tlo3"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tlo4() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tlo4"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property statek4_mini() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("statek4_mini"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property statek3_mini() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("statek3_mini"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property statek2_mini() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("statek2_mini"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Statek1_min() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Statek1_min"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property statek4() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("statek4"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property statek3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("statek3"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property STATEK2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("STATEK2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property statek1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("statek1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz1_wstega1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz1_wstega1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz1_wstega2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz1_wstega2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz1_wstega3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz1_wstega3"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz1_wstega4() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz1_wstega4"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz2_wstega1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz2_wstega1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz2_wstega2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz2_wstega2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz2_wstega3() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz2_wstega3"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz2_wstega4() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz2_wstega4"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gracz2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gracz2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_0_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_0_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_1_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_1_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_2_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_2_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_3_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_3_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_4_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_4_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_5_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_5_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_6_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_6_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_7_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_7_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_8_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_8_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_9_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_9_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_10_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_10_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_11_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_11_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_12_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_12_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_13_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_13_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_14_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_14_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_15_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_15_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frame_16_delay_0_01s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frame_16_delay_0_01s"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bomb_SoundBible_com_891110113() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Bomb_SoundBible_com_891110113")
            End Get
        End Property

        Friend ReadOnly Property Game_Start() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Game_Start")
            End Get
        End Property

        Friend ReadOnly Property Hit() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Hit")
            End Get
        End Property

        Friend ReadOnly Property Shot() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Shot")
            End Get
        End Property
    End Module
End Namespace
