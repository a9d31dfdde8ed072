' My.Resources of this project (the IDE writes it beside My Project\Resources.resx; the first commit
' has only the root class Resources, which the menus also use unqualified). Both read the one
' manifest resource Jalnorex.Ixvorio.Common.UI.Resources.resources (Resources.resx).
Namespace My.Resources

    ' My.Resources.Resources.X: the root class's images by the same names.
    Friend Class Resources
        Inherits Global.Jalnorex.Ixvorio.Common.UI.Resources
    End Class

    ' My.Resources.X: the images two forms name without the class.
    Friend Module ResourceImages
        ''' <summary>
        ''' Each property in this module forwards one name to the Resources class declared just
        ''' above. A module's members are promoted into the namespace that encloses it, so callers
        ''' can write My.Resources.K_top_01 with no class name, and it reaches the same root class
        ''' member as My.Resources.Resources.K_top_01.
        ''' </summary>
        Friend ReadOnly Property K_top_01 As System.Drawing.Bitmap
            Get
                ' Inside namespace My.Resources, the bare name Resources binds to the Friend class
                ' declared above, and the member is found through its base class. The getter adds
                ' no caching or copying of its own, so the root class property of the same name
                ' alone decides what a caller receives.
                Return Resources.K_top_01
            End Get
        End Property
        ''' <summary>
        ''' The K_top names come as 01 and 02 in the plain, gr and on groups, which makes six
        ''' properties in all.
        ''' </summary>
        Friend ReadOnly Property K_top_02 As System.Drawing.Bitmap
            Get
                Return Resources.K_top_02
            End Get
        End Property
        Friend ReadOnly Property K_top_gr_01 As System.Drawing.Bitmap
            Get
                Return Resources.K_top_gr_01
            End Get
        End Property
        Friend ReadOnly Property K_top_gr_02 As System.Drawing.Bitmap
            Get
                Return Resources.K_top_gr_02
            End Get
        End Property
        ''' <summary>
        ''' Every property here returns System.Drawing.Bitmap, so the root class member it forwards
        ''' to must give a value that this return type accepts. A name that is missing from the root
        ''' class stops this module from compiling.
        ''' </summary>
        Friend ReadOnly Property K_top_on_01 As System.Drawing.Bitmap
            Get
                Return Resources.K_top_on_01
            End Get
        End Property
        Friend ReadOnly Property K_top_on_02 As System.Drawing.Bitmap
            Get
                Return Resources.K_top_on_02
            End Get
        End Property
        ''' <summary>
        ''' The shiharai names use ten numbers: 01 to 03, 21 to 25, 31 and 32. The same ten recur in
        ''' the gr and on groups below, which makes thirty shiharai properties in all.
        ''' </summary>
        Friend ReadOnly Property shiharai_01 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_01
            End Get
        End Property
        Friend ReadOnly Property shiharai_02 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_02
            End Get
        End Property
        Friend ReadOnly Property shiharai_03 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_03
            End Get
        End Property
        Friend ReadOnly Property shiharai_21 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_21
            End Get
        End Property
        Friend ReadOnly Property shiharai_22 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_22
            End Get
        End Property
        Friend ReadOnly Property shiharai_23 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_23
            End Get
        End Property
        Friend ReadOnly Property shiharai_24 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_24
            End Get
        End Property
        Friend ReadOnly Property shiharai_25 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_25
            End Get
        End Property
        Friend ReadOnly Property shiharai_31 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_31
            End Get
        End Property
        Friend ReadOnly Property shiharai_32 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_32
            End Get
        End Property
        ''' <summary>
        ''' The gr group starts here, with the same ten numbers as the plain shiharai group in the
        ''' same order.
        ''' </summary>
        Friend ReadOnly Property shiharai_gr_01 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_01
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_02 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_02
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_03 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_03
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_21 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_21
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_22 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_22
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_23 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_23
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_24 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_24
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_25 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_25
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_31 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_31
            End Get
        End Property
        Friend ReadOnly Property shiharai_gr_32 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_gr_32
            End Get
        End Property
        ''' <summary>
        ''' The on group starts here and uses the same ten numbers.
        ''' </summary>
        Friend ReadOnly Property shiharai_on_01 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_01
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_02 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_02
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_03 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_03
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_21 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_21
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_22 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_22
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_23 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_23
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_24 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_24
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_25 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_25
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_31 As System.Drawing.Bitmap
            Get
                Return Resources.shiharai_on_31
            End Get
        End Property
        Friend ReadOnly Property shiharai_on_32 As System.Drawing.Bitmap
            Get
                ' A root class image with no forwarder in this module can be reached only through
                ' My.Resources.Resources or the root class itself. It cannot be named as
                ' My.Resources followed by the image name.
                Return Resources.shiharai_on_32
            End Get
        End Property
    End Module

End Namespace
