/*
 * Provides a custom title bar for a host form: it shows the form's icon and title, optional
 * training-video and help entries, and maximize, restore and close pictures, and it moves the host
 * when the title area is dragged. Nearly everything acts on DragForm, which the host must assign
 * before the control loads, because Load reads its WindowState and Name and the default button
 * actions call it directly. On Load, VideoAjudaStatic looks up video and help data by the form's
 * Name and writes it back through IdVideo, IdAjuda, VisibleVideo and VisibleAjuda. Close, maximize
 * and restore run their built-in action only when no handler is attached to the matching event,
 * while video and help events are raised and the built-in window still opens.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TheArtOfDev.HtmlRenderer.WinForms;
using Alrarel.YoutubePlayer;
using Alrarel.VideoAjuda.API;

namespace Alrarel.BarraDeTitulo
{
    public partial class BarraTitulo : UserControl
    {
        #region Variáveis/Noticias
        private HtmlToolTip htmlToolTipPequeno { get; set; }
        /// <summary>
        /// Counts presses on the icon; imgIconeAlrarel_MouseDown uses it to open the screen-name
        /// dialog on the fifth press.
        /// </summary>
        private long _contadorDeClick = 0;
        private string _Titulo;
        private System.Drawing.Bitmap _Icone;
        private bool _VisibleMaximizar;
        private bool _VisibleIcone;
        /// <summary>
        /// Starts true because the close picture is visible by default, so the getter matches the
        /// screen before the setter is ever used.
        /// </summary>
        private bool _VisibileFechar = true;
        #endregion
        #region Properties
        public string Titulo
        {
            get
            {
                return this._Titulo;
            }
            set
            {
                this._Titulo = value;
                // An empty or null title falls back to the host form's caption; this reads
                // DragForm.Text, so DragForm must be assigned before such a title is set. If the
                // caption is empty too, the label shows the empty value.
                if (string.IsNullOrEmpty(this._Titulo))
                {
                    if (!string.IsNullOrEmpty(this.DragForm.Text))
                    {
                        this._Titulo = this.DragForm.Text;
                    }
                }
                this.lblTitulo.Text = this._Titulo;
            }
        }
        public System.Drawing.Bitmap Icone
        {
            get
            {
                return this._Icone;
            }
            set
            {
                // The icon is kept only while VisibleIcone is true, so set VisibleIcone first; a
                // null value is stored but leaves the picture's current image in place.
                if (this._VisibleIcone)
                {
                    this._Icone = value;

                    if (this._Icone != null)
                        this.imgIconeAlrarel.Image = this._Icone;
                }
            }
        }
        public Form DragForm { get; set; }
        private ViewOptions _VisibleVideo { get; set; }
        public ViewOptions VisibleVideo
        {
            get
            {
                return this._VisibleVideo;
            }
            set
            {
                this._VisibleVideo = value;
                // Image: the picture alone acts as the button, so it gets the hand cursor. Text:
                // only the link shows. ImageAndText: both show, but imgVideo_Click ignores clicks
                // outside Image mode, so the picture gets the default cursor and the link takes
                // the click. Any other value hides both.
                switch (value)
                {
                    case (ViewOptions.Image):
                        this.imgVideo.Visible = true;
                        this.imgVideo.Cursor = System.Windows.Forms.Cursors.Hand;
                        this.lblVideo.Visible = false;
                        break;
                    case (ViewOptions.Text):
                        this.imgVideo.Visible = false;
                        this.lblVideo.Visible = true;
                        break;
                    case (ViewOptions.ImageAndText):
                        this.imgVideo.Visible = true;
                        this.imgVideo.Cursor = System.Windows.Forms.Cursors.Default;
                        this.lblVideo.Visible = true;
                        break;
                    default:
                        this.imgVideo.Visible = false;
                        this.lblVideo.Visible = false;
                        break;
                }
            }
        }
        private ViewOptions _VisibleAjuda { get; set; }
        public ViewOptions VisibleAjuda
        {
            get
            {
                return this._VisibleAjuda;
            }
            set
            {
                this._VisibleAjuda = value;
                // Same mapping as VisibleVideo, applied to the help picture and help link.
                switch (value)
                {
                    case (ViewOptions.Image):
                        this.imgAjuda.Visible = true;
                        this.imgAjuda.Cursor = System.Windows.Forms.Cursors.Hand;
                        this.lblAjuda.Visible = false;
                        break;
                    case (ViewOptions.Text):
                        this.imgAjuda.Visible = false;
                        this.lblAjuda.Visible = true;
                        break;
                    case (ViewOptions.ImageAndText):
                        this.imgAjuda.Visible = true;
                        this.imgAjuda.Cursor = System.Windows.Forms.Cursors.Default;
                        this.lblAjuda.Visible = true;
                        break;
                    default:
                        this.imgAjuda.Visible = false;
                        this.lblAjuda.Visible = false;
                        break;
                }
            }
        }
        public bool VisibleMaximizar
        {
            get
            {
                return this._VisibleMaximizar;
            }
            set
            {
                this._VisibleMaximizar = value;
                // Only toggles the maximize picture; Load and the maximize and restore handlers
                // change it as well, so a host that is already maximized shows restore instead.
                this.imgMaximizar.Visible = this._VisibleMaximizar;
            }
        }
        public bool VisibleFechar
        {
            get
            {
                return this._VisibileFechar;
            }
            set
            {
                this._VisibileFechar = value;
                this.imgFechar.Visible = this._VisibileFechar;
            }
        }
        /// <summary>
        /// Passed with TituloVideo to frmVideo; VideoAjudaStatic fills it from VideoURL.
        /// </summary>
        public string IdVideo { get; set; }
        public string TituloVideo { get; set; }
        private string _IdAjuda { get; set; }
        /// <summary>
        /// Holds the help text itself, since VideoAjudaStatic stores ToolTipMensagem here, and
        /// frmAjudaTextual renders it as HTML; a non-empty value also makes the help picture
        /// visible on Load.
        /// </summary>
        public string IdAjuda { get; set; }
        public bool VisibleIcone
        {
            get
            {
                return this._VisibleIcone;
            }
            set
            {
                this._VisibleIcone = value;
                this.imgIconeAlrarel.Visible = this._VisibleIcone;
            }
        }
        #endregion Properties

        #region Eventos
        /// <summary>
        /// Video and help events are raised before the built-in window opens; the close, maximize
        /// and restore events replace the built-in action whenever a handler is attached.
        /// </summary>
        public event EventHandler OnVideoClick;
        public event EventHandler OnHelpClick;
        public event EventHandler OnCloseClick;
        public event EventHandler OnMaximizeClick;
        public event EventHandler OnRestaurarClick;
        #endregion

        #region Construct
        public BarraTitulo()
        {
            this.InitializeComponent();
        }

        #endregion
        #region Métodos
        #region Evento do Controle
        private void BarraTitulo_Load(object sender, EventArgs e)
        {
            #region Tooltip
            this.htmlToolTipPequeno = new HtmlToolTip();
            this.htmlToolTipPequeno.SetToolTip(this.imgMaximizar, "Maximizar");
            this.htmlToolTipPequeno.SetToolTip(this.imgRestaurar, "Restaurar");
            this.htmlToolTipPequeno.SetToolTip(this.imgFechar, "Fechar");
            #endregion



            #region Visualização do botão maximizar
            if (this.DragForm != null)
            {
                // A host that opens maximized shows the restore picture in place of maximize.
                if (this.DragForm.WindowState == FormWindowState.Maximized)
                {
                    this.imgMaximizar.Visible = false;
                    this.imgRestaurar.Visible = true;
                }
            }
            #endregion

            #region VideoAjuda

            // The lookup may set IdVideo, IdAjuda and both visibility modes; it runs only when
            // DragForm is set because its key is the form's Name.
            if (this.DragForm != null)
            {
                BarraTitulo barraTitulo = this;
                VideoAjudaStatic.VideoAjuda(this.DragForm.Name, ref barraTitulo);
            }


            // Also covers help text set directly by the host; the help link stays as VisibleAjuda
            // left it.
            if (!string.IsNullOrEmpty(this.IdAjuda))
            {
                this.imgAjuda.Visible = true;
            }

            #endregion

            this.ForeColor = Color.Black;

            // Adiciona borda fina para default de controle
            this.Padding = new Padding(1);

            this.Size = new Size(0, 40);
        }
        #endregion


        #region ShowHelp
        /// <summary>
        /// Opens the video window without blocking, so the host stays usable; ShowAjudaTextual uses
        /// ShowDialog and blocks until the help window closes.
        /// </summary>
        private void ShowVideo()
        {
            frmVideo frmVideo = new frmVideo(this.IdVideo, this.TituloVideo);
            frmVideo.Show();
        }
        private void ShowAjudaTextual()
        {
            frmAjudaTextual frmAjudaTextual = new frmAjudaTextual(this.IdAjuda);
            frmAjudaTextual.ShowDialog();
        }
        #endregion


        #region Close
        /// <summary>
        /// With no OnCloseClick handler the host form is closed, so DragForm must then be set.
        /// </summary>
        private void btnFechar_Click(object sender, EventArgs e)
        {
            if (this.OnCloseClick != null)
            {
                this.OnCloseClick(this, EventArgs.Empty);
            }
            else
                this.DragForm.Close();
        }
        #endregion
        #region VideoAjuda
        private void imgVideo_Click(object sender, EventArgs e)
        {
            // Acts only in Image mode; in ImageAndText the link label is the click target.
            if (this._VisibleVideo == ViewOptions.Image)
            {
                if (this.OnVideoClick != null)
                    this.OnVideoClick(this, EventArgs.Empty);

                // OnVideoClick is raised even when there is no video id; the window opens only for
                // a non-empty IdVideo.
                if (!string.IsNullOrEmpty(this.IdVideo))
                {
                    this.ShowVideo();
                }
            }
        }
        /// <summary>
        /// The link acts in every mode where it is visible.
        /// </summary>
        private void lblVideo_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            if (this.OnVideoClick != null)
                this.OnVideoClick(this, EventArgs.Empty);

            if (!string.IsNullOrEmpty(this.IdVideo))
            {
                this.ShowVideo();
            }
        }
        private void imgAjuda_Click(object sender, EventArgs e)
        {
            if (this._VisibleAjuda == ViewOptions.Image)
            {
                if (this.OnHelpClick != null)
                    this.OnHelpClick(this, EventArgs.Empty);

                if (!string.IsNullOrEmpty(this.IdAjuda))
                {
                    this.ShowAjudaTextual();
                }
            }
        }
        private void lblAjuda_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            if (this.OnHelpClick != null)
                this.OnHelpClick(this, EventArgs.Empty);

            if (!string.IsNullOrEmpty(this.IdAjuda))
            {
                this.ShowAjudaTextual();
            }
        }
        #endregion
        #region Maximizar
        /// <summary>
        /// Without a handler, swaps the pictures, maximizes DragForm and caps its MaximumSize at
        /// the primary screen's working area size.
        /// </summary>
        private void btnMaximizar_Click(object sender, EventArgs e)
        {
            if (this.OnMaximizeClick != null)
            {
                this.OnMaximizeClick(this, EventArgs.Empty);
            }
            else
            {
                this.imgMaximizar.Visible = false;
                this.imgRestaurar.Visible = true;

                this.DragForm.WindowState = FormWindowState.Maximized;

                this.DragForm.MaximumSize = Screen.PrimaryScreen.WorkingArea.Size;
            }
        }
        #endregion
        #region Restaurar
        /// <summary>
        /// Without a handler, swaps the pictures back, returns DragForm to Normal and shrinks it to
        /// its MinimumSize.
        /// </summary>
        private void btnRestaurar_Click(object sender, EventArgs e)
        {
            if (this.OnRestaurarClick != null)
            {
                this.OnRestaurarClick(this, EventArgs.Empty);
            }
            else
            {
                this.imgMaximizar.Visible = true;
                this.imgRestaurar.Visible = false;

                this.DragForm.WindowState = FormWindowState.Normal;
                this.DragForm.StartPosition = FormStartPosition.CenterScreen;

                this.DragForm.Size = this.DragForm.MinimumSize;
            }
        }
        #endregion
        #region Arrastar o formulário

        // variables for dragging
        bool _dragging = false;

        // "global" because of the mouse movement in the MouseMove event
        Point _start_point = new Point(0, 0);
        
        /// <summary>
        /// Records the press point in the sender's client coordinates; only lblTitulo and the
        /// control itself are wired to these handlers, so the buttons and icon never start a drag.
        /// </summary>
        private void PainelBarraTitulo_MouseDown(object sender, MouseEventArgs e)
        {
            _dragging = true;
            _start_point = new Point(e.X, e.Y);

        }

        private void PainelBarraTitulo_MouseMove(object sender, MouseEventArgs e)
        {
            if (_dragging)
            {
                Point p = PointToScreen(e.Location);
                // Keeps the grip offset fixed: with a press at (10, 5) and the pointer mapped to
                // screen (310, 205), the form's top-left moves to (300, 200).
                DragForm.Location = new Point(p.X - this._start_point.X, p.Y - this._start_point.Y);
            }
        }

        private void PainelBarraTitulo_MouseUp(object sender, MouseEventArgs e)
        {
            // Ends the drag, so later moves without a new press leave the form where it is.
            _dragging = false;
        }

        #endregion
        #region Segredo (click 5 vezes no ícone)


        /// <summary>
        /// Shows DragForm.Name, the same key VideoAjudaStatic uses for its lookup, in a modal
        /// window.
        /// </summary>
        private void ShowNomeDaTela()
        {
            frmNomeDaTela frmNomeTela = new frmNomeDaTela(this.DragForm.Name);
            frmNomeTela.ShowDialog();
        }
        private void imgIconeAlrarel_MouseDown(object sender, MouseEventArgs e)
        {
            // The counter reaches 4 after four presses, so the fifth press opens the dialog and
            // resets it; presses are not timed, so they may be spread out. It also clears
            // _dragging so no drag carries on after the modal dialog.
            if (this._contadorDeClick > 3)
            {
                this.ShowNomeDaTela();
                this._contadorDeClick = 0;
                this._dragging = false;
            }
            else
                this._contadorDeClick++;
        }
        #endregion

        #endregion
    }
}
