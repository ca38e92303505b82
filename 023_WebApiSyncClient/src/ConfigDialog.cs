/*
 * Edits the web sync settings kept in the Auswahl group WebApiSync, under the login in Anmeldung,
 * which must be set before the dialog loads. OnLoad reads the active flag, both addresses and the
 * store-credentials flag, and fills user and password from Credentials. Anmelden copies the fields
 * into Credentials and asks the worker to authenticate. OK copies them too, then writes every
 * setting back.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TelteVex.DataAccess.Entities;
using TelteVex.Helpers;
using TelteVex.Repositories;
using TelteVex.Services;
using WebApiSyncClient.Models;

namespace WebApiSyncClient
{
    /// <summary>
    /// Settings of the TERMINHELD interface (Auswahl group WebApiSync): sync on or off, the
    /// server addresses and the sign-in, which "Anmelden" tries through the worker.
    /// </summary>
    public class ConfigDialog : Form
    {
        /// <summary>
        /// The Auswahl group that every read and Save in this dialog uses.
        /// </summary>
        private const string Gruppe = "WebApiSync";

        private readonly CheckBox chkActive = new CheckBox { Text = "Synchronisation aktiv", Location = new Point(12, 12), AutoSize = true };
        private readonly TextBox txtApiBaseUrl = new TextBox { Location = new Point(130, 40), Width = 300 };
        private readonly TextBox txtIdSrvBaseUrl = new TextBox { Location = new Point(130, 68), Width = 300 };
        private readonly TextBox txtUserName = new TextBox { Location = new Point(130, 96), Width = 300 };
        private readonly TextBox txtPassword = new TextBox { Location = new Point(130, 124), Width = 300, UseSystemPasswordChar = true };
        private readonly CheckBox chkStoreCredentials = new CheckBox { Text = "Anmeldedaten speichern", Location = new Point(130, 152), AutoSize = true };
        private readonly Button btnAnmelden = new Button { Text = "Anmelden", Location = new Point(12, 186), Width = 90 };
        /// <summary>
        /// With DialogResult set, a modal dialog closes with that result, and btnOk_Click still
        /// runs and saves before it closes.
        /// </summary>
        private readonly Button btnOk = new Button { Text = "OK", Location = new Point(260, 186), Width = 80, DialogResult = DialogResult.OK };
        private readonly Button btnCancel = new Button { Text = "Abbrechen", Location = new Point(350, 186), Width = 80, DialogResult = DialogResult.Cancel };

        /// <summary>
        /// Built in OnLoad rather than in the constructor, because Anmeldung is set only after
        /// construction.
        /// </summary>
        private IAuswahlService _auswahlService;

        public ConfigDialog()
        {
            Text = "TERMINHELD Schnittstelle";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ClientSize = new Size(444, 222);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
            Controls.Add(chkActive);
            AddLabeled("API-Adresse:", txtApiBaseUrl);
            AddLabeled("Anmeldeserver:", txtIdSrvBaseUrl);
            AddLabeled("Benutzer:", txtUserName);
            AddLabeled("Passwort:", txtPassword);
            Controls.AddRange(new Control[] { chkStoreCredentials, btnAnmelden, btnOk, btnCancel });
            btnAnmelden.Click += btnAnmelden_Click;
            btnOk.Click += btnOk_Click;
        }

        /// <summary>
        /// Whether the sync runs; set before showing, it overrides the stored setting.
        /// </summary>
        public bool Active
        {
            get { return chkActive.Checked; }
            set { chkActive.Checked = value; }
        }

        /// <summary>
        /// The login under which the settings are read and written.
        /// </summary>
        public Anmeldung Anmeldung { get; set; }

        /// <summary>
        /// Updated in place by TakeCredentials, so a worker holding the same object sees the new
        /// values.
        /// </summary>
        public UserCredentialsModel Credentials { get; set; }

        public SyncWorker Worker { get; set; }

        public bool IsConsoleVisible { get; set; }

        public int TestInterval { get; set; }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            _auswahlService = new AuswahlService(new AuswahlRepository(Anmeldung));
            // A caller's true wins, but false is replaced by the stored value. For example, with
            // True stored and Active set to false, the box still shows checked.
            if (!Active)
            {
                Active = _auswahlService.GetAuswahlByName(Gruppe, "Active", "False").ToBoolean();
            }
            txtApiBaseUrl.Text = _auswahlService.GetWertByName(Gruppe, "ApiBaseUrl", "");
            txtIdSrvBaseUrl.Text = _auswahlService.GetWertByName(Gruppe, "IdSrvBaseUrl", "");
            chkStoreCredentials.Checked = _auswahlService.GetAuswahlByName(Gruppe, "StoreCredentials", "False").ToBoolean();
            // With no credentials object, ?. yields null and the text boxes stay empty.
            txtUserName.Text = Credentials?.UserName;
            txtPassword.Text = Credentials?.Password;
        }

        /// <summary>
        /// Labels sit at x 12, three pixels below their box's top, which aligns them with the box
        /// text.
        /// </summary>
        private void AddLabeled(string text, Control control)
        {
            Controls.Add(new Label { Text = text, Location = new Point(12, control.Top + 3), AutoSize = true });
            Controls.Add(control);
        }

        /// <summary>
        /// The credentials object is changed in place, so the worker that holds it signs in with
        /// the new values.
        /// </summary>
        private void TakeCredentials()
        {
            // A new object is created only when none was given; otherwise the existing one keeps
            // its identity.
            if (Credentials == null)
            {
                Credentials = new UserCredentialsModel();
            }
            Credentials.UserName = txtUserName.Text;
            Credentials.Password = txtPassword.Text;
        }

        private void btnAnmelden_Click(object sender, EventArgs e)
        {
            // Without a worker the button does nothing, not even take the fields.
            if (Worker == null)
            {
                return;
            }
            TakeCredentials();
            try
            {
                var message = Worker.DoAuthenticate();
                // An empty message means success; any other text is shown as information, while
                // exceptions are shown as errors and leave the dialog open.
                MessageBox.Show(this, message == string.Empty ? "Anmeldung erfolgreich." : message, Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // Taking the fields first lets the encryption below use the values currently typed.
            TakeCredentials();
            Save("Active", Active.ToString());
            Save("ApiBaseUrl", txtApiBaseUrl.Text);
            Save("IdSrvBaseUrl", txtIdSrvBaseUrl.Text);
            Save("StoreCredentials", chkStoreCredentials.Checked.ToString());
            // With storing off, user and password are saved as empty strings, so earlier stored
            // values are overwritten; with it on, both are encrypted first.
            Save("UserName", chkStoreCredentials.Checked ? Password.Encrypt(Credentials.UserName) : "");
            Save("Password", chkStoreCredentials.Checked ? Password.Encrypt(Credentials.Password) : "");
        }

        /// <summary>
        /// The entry is fetched with the new value as the third argument, then Wert is set anyway
        /// and saved, so it ends holding wert whether or not it existed before.
        /// </summary>
        private void Save(string name, string wert)
        {
            var auswahl = _auswahlService.GetAuswahlByName(Gruppe, name, wert);
            auswahl.Wert = wert;
            _auswahlService.CreateOrUpdateAuswahl(auswahl);
        }
    }
}
