/*
 * Hosts an ActiveX control, looked up by ProgID, in a Windows Forms window and keeps it filling
 * the window's client area. The constructor resolves the ProgID to a COM type, wraps that type's
 * CLSID in an AxControl, adds it to the form, sizes it and shows the form. After that, every
 * Resize event sizes the control again.
 */
using System;
using System.ComponentModel;
using System.Resources;
using System.Windows.Forms;

namespace AxForms
{
	/// <summary>
	/// Subclass exists because AxHost's constructors are protected, so it can't be created
	/// directly.
	/// </summary>
	public class AxControl : AxHost
	{
        public AxControl(string strCLSID) : base(strCLSID)
        {
        }
	}


	public class AxForm : System.Windows.Forms.Form
    {
        private AxControl m_axCtrl;

        private System.ComponentModel.Container components = null;

        /// <summary>
        /// Throws if the ProgID is unknown, since the lookup passes throwOnError true.
        /// </summary>
        public AxForm(string strProgId)
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent(strProgId);
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            if( disposing )
            {
                if( components != null )
                    components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent(string strProgId)
        {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(AxForm));
            Type axType;

            axType = Type.GetTypeFromProgID(strProgId, true);

            m_axCtrl = new AxControl(axType.GUID.ToString());

            ((System.ComponentModel.ISupportInitialize)(this.m_axCtrl)).BeginInit();
            this.SuspendLayout();

            m_axCtrl.Enabled = true;
            m_axCtrl.Name = "axCtrl";
            m_axCtrl.TabIndex = 0;
            this.Controls.Add(this.m_axCtrl);

            //
            // AxForm
            //
            this.Name = "AxForm";
            ((System.ComponentModel.ISupportInitialize)(this.m_axCtrl)).EndInit();
            this.Resize += new System.EventHandler(this.AxForm_Resize);
            this.ResumeLayout(false);

            OnResize();
            this.Show();
        }
        #endregion

        private void OnResize()
        {
            // Matches the client size so the control covers the whole client area.
            m_axCtrl.Width = this.ClientSize.Width;
            m_axCtrl.Height = this.ClientSize.Height;
        }

        private void AxForm_Resize(object sender, System.EventArgs e)
        {
            OnResize();
        }
    }
}
