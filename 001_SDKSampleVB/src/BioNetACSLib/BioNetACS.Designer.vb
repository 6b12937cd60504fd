Namespace BioNetACSLib
    Partial Class BioNetACS
        ''' <summary> 
        ''' Required designer variable.
        ''' </summary>
        Private components As System.ComponentModel.Container = Nothing

        ''' <summary> 
        ''' Clean up any resources being used.
        ''' </summary>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            If Not m_bmp Is Nothing Then
                m_bmp.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub 'Dispose

#Region "Windows Form Designer generated code"

        ''' <summary> 
        ''' Required method for Designer support - do not modify 
        ''' the contents of this method with the code editor.
        ''' </summary>
        Private Sub InitializeComponent()
            Me.pbImage = New System.Windows.Forms.PictureBox
            CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'pbImage
            '
            Me.pbImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.pbImage.Location = New System.Drawing.Point(0, 0)
            Me.pbImage.Name = "pbImage"
            Me.pbImage.Size = New System.Drawing.Size(264, 352)
            Me.pbImage.TabIndex = 0
            Me.pbImage.TabStop = False
            Me.Controls.Add(Me.pbImage)
            '
            'BioNetACS
            '
            Me.Name = "BioNetACS"
            Me.Size = New System.Drawing.Size(264, 352)
            CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub 'InitializeComponent

#End Region

        Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    End Class
End Namespace
