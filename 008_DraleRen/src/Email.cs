/*
 * Models one outgoing email for a bound grid and sends it. Every constructor loads settings and
 * fills the fields through one initializer, so each new email starts selected with an unknown
 * response. Recipients and attachments exist both as lists and, for grid columns, as joined
 * strings that the private helpers build and split. Send copies the fields into a MailMessage and
 * passes it to the SMTP or Exchange path that settings choose. It records SENT, SKIPPED or FAILED
 * in Response for the icon column and the log, and on failure it also stores the error text and
 * rethrows.
 */
using System;
using System.Net;
using System.Collections.Generic;
using System.Text;
using System.Net.Mail;
using System.Drawing;

namespace DraleRen
{
    public class Email
    {
        #region Fields

        //Fields are not same as property name so that bindings are only on public porperties.
        public const string FIELD_ID = "ID";
        /// <summary>
        /// Each value matches a public property name character for character; renaming a property
        /// without its constant breaks whatever binds through that constant.
        /// </summary>
        public const string FIELD_From = "From";
        /// <summary>
        /// Recipient columns bind to the joined string properties, not the lists, so a grid cell
        /// shows one semicolon-separated string.
        /// </summary>
        public const string FIELD_To = "ToRecipientString";
        public const string FIELD_CC = "CCRecipientString";
        public const string FIELD_BCC = "BCCRecipientString";
        public const string FIELD_Subject = "Subject";

        public const string FIELD_FullBody = "FullBody";
        public const string FIELD_Signature = "Signature";

        public const string FIELD_SendEmail = "SendEmail";
        public const string FIELD_Response = "Response";
        public const string FIELD_ResponseIcon = "ResponseIcon";
        public const string FIELD_ErrorMesage = "ErrorMesage";

        public const string FIELD_Attachments = "AttachmentString";
        public const string FIELD_HasAttchments = "HasAttchments";
        public const string FIELD_HasAttchmentsIcon = "HasAttchmentsIcon";

        #endregion Fields 

        #region Properties

        #region Full/Get/Set

		private int _id;
		/// <summary>
		/// Set by EMails.Add to the list count after insertion, so IDs run 1, 2, 3 in the order
		/// emails were added.
		/// </summary>
		public int ID
		{
			get { return _id; }
			set { _id = value; }
		}

        private string _from;
        public string From
        {
            get { return _from; }
			set { _from = value; }
        }

        private List<string> _to;
        public List<string> To
        {
            get 
			{
				// This getter never returns null: a missing or null-assigned list is replaced by a
				// new empty one on the next read, which Send and the string properties depend on.
				if (_to == null)
					_to = new List<string>();
				
				return _to; 
			}
			set { _to = value; }
        }

        private List<string> _cC;
        public List<string> CC
        {
            get 
			{
				// Same lazy creation as To.
				if (_cC == null)
					_cC = new List<string>();

				return _cC; 
			}
			set { _cC = value; }
        }

        private List<string> _bCC;
        public List<string> BCC
        {
            get 
			{
				// Same lazy creation as To.
				if (_bCC == null)
					_bCC = new List<string>();

				return _bCC; 
			}
			set { _bCC = value; }
        }

		private List<string> _attachments;
		public List<string> Attachments
		{
			get
			{
				// Same lazy creation as To.
				if (_attachments == null)
					_attachments = new List<string>(); 

				return _attachments;
			}
			set { _attachments = value; }
		}

        private string _subject;
        public string Subject
        {
            get { return _subject; }
			set { _subject = value; }
        }

		private string _body;
		public string Body
		{
			get { return _body; }
			set { _body = value; }
		}

        private string _signature;
        public string Signature
        {
			get { return _signature; }
			set { _signature = value; }
        }

		private bool _sendEmail;
		/// <summary>
		/// This is the selection flag from the grid's check column. Send skips the email when it is
		/// false, and EMails.CountSelected counts the true ones.
		/// </summary>
		public bool SendEmail
		{
			get { return _sendEmail; }
			set { _sendEmail = value; }
		}

		private EmailResponce _response;
		/// <summary>
		/// The initializer sets this to UNKOWN, Send moves it to SENT, SKIPPED or FAILED, and
		/// ResponseIcon picks its image from it.
		/// </summary>
		public EmailResponce Response
		{
			get { return _response; }
			set { _response = value; }
		}

		private string _errorMesage;
		/// <summary>
		/// Only Send's catch block fills this here; a non-empty value makes HasError true and adds
		/// an Error line to ToString.
		/// </summary>
		public string ErrorMesage
		{
			get { return _errorMesage; }
			set { _errorMesage = value; }
		}


        #endregion Full/Get/Set

        #region String only Get/Set
        
		/// <summary>
		/// Concat Recipients - Not A Probperty.
		/// </summary>
        public string ToRecipientString
        {
            get 
			{
				// The value is read through To, so a null list yields an empty string rather than
				// an exception.
				return ListToString(To, ";"); 
			}
			set 
			{
				// The list object is replaced, not edited, so a list taken earlier from To no
				// longer belongs to this email. Example: "a@x;b@y" becomes ["a@x", "b@y"].
				_to = StringToList(value, ';');
			}
        }

		/// <summary>
		/// Concat Recipients - Not A Probperty.
		/// </summary>
        public string CCRecipientString
        {
            get
            {
                return ListToString(CC, ";");
            }
            set
            {
				_cC = StringToList(value, ';');
            }
        }

		/// <summary>
		/// Concat Recipients - Not A Probperty.
		/// </summary>
        public string BCCRecipientString
        {
            get
            {
                return ListToString(BCC, ";");
            }
            set
            {
				_bCC = StringToList(value, ';');
            }
        }

		/// <summary>
		/// Concat Attachments - Not A Probperty.
		/// </summary>
		public string AttachmentString
		{
			get
			{
				// Entries are joined with newlines, and there is no setter, so attachments change
				// only through the Attachments list.
				return ListToString(Attachments, "\n");
			}
		}
		#endregion String only Get/Set

		#region Grid Only

		public bool HasAttchments
		{
			get
			{
				return (Attachments.Count > 0);
			}
		} 

		public Image HasAttchmentsIcon
		{
			get
			{
				// Each read converts the chosen resource icon into a new bitmap.
				if (HasAttchments)
				{
					return Properties.Resources.file.ToBitmap();
				}
				else
				{
					return Properties.Resources.Icon_Blank.ToBitmap();
				}
			}
		}

        public string FullBody
        {
            get
            {
                // Example: Body "Hi" with Signature "Bob" gives "Hi\nBob"; a null or empty
                // signature returns Body alone with no trailing newline. Send uses this as the
                // message body.
                if (string.IsNullOrEmpty(Signature))
                {
                    return Body;
                }
                else
                {
                    return string.Format("{0}\n{1}", Body, Signature); ;
                }
            }
        }

		public Image ResponseIcon
		{
			get
			{
				// Any enum value outside these four throws, so a new response value needs a case
				// here before the grid shows it.
				switch (Response)
				{
					case EmailResponce.UNKOWN:
						return Properties.Resources.Icon_Blank.ToBitmap();
					case EmailResponce.SENT:
						return Properties.Resources.Success.ToBitmap();
					case EmailResponce.FAILED:
						return Properties.Resources.Fail.ToBitmap();
					case EmailResponce.SKIPPED:
						return Properties.Resources.Skipped.ToBitmap();
					default:
						throw new Exception("Invalid Response");
				}

			}
		}

		public bool HasError
		{
			get
			{
				// Text made only of whitespace still counts as an error.
				return !string.IsNullOrEmpty(ErrorMesage);
			}
		}

		#endregion Grid Only 

		private bool _isReadOnly;
		public bool IsReadOnly
		{
			get { return _isReadOnly; }
			set { _isReadOnly = value; }
		}

        #endregion Properties

		#region Private    
		/// <summary>
		/// Appends every item followed by the separator, then trims separator characters from both
		/// ends. Example: ["a@x", "b@y"] with ";" builds "a@x;b@y;" and returns "a@x;b@y"; an empty
		/// list returns "". Because Trim removes every leading and trailing separator character,
		/// empty entries at either end vanish, so ["", "a"] gives "a".
		/// </summary>
		private string ListToString(List<string> stringList, string seperator)
		{
			StringBuilder sb = new StringBuilder();
			foreach (string oString in stringList)
			{
				sb.AppendFormat("{0}{1}", oString, seperator);
			}
			sb.ToString();
			return sb.ToString().Trim(seperator.ToCharArray());
		}

		/// <summary>
		/// Null or empty input gives an empty list, never null. Split keeps empty entries and
		/// spaces, so "a;;b " gives ["a", "", "b "].
		/// </summary>
		private List<string> StringToList(string oString, char seperator)
		{
			List<string> stringList = new List<string>();
			if (string.IsNullOrEmpty(oString))
			{
				return stringList;
			}
			string[] addressArray = oString.Split(seperator);
			for (int index = 0; index < addressArray.Length; index++)
			{
				stringList.Add(addressArray[index]);
			}
			return stringList;
		}

		#endregion Private

        #region Constructors

        #region Emails

		/// <summary>
		/// Builds an email from the saved defaults; the default CC setting is one
		/// semicolon-separated string, split the same way CCRecipientString splits.
		/// </summary>
		public Email()
		{
			Settings.LoadSettings();

			InitilizeParameters(Settings.DefaultFromAddress, new List<string>(), StringToList(Settings.DefaultCCAdress,';'), new List<string>(), new List<string>(), Settings.DefaultSubject, Settings.DefaultBody, Settings.DefaultSignature);
		}

        /// <summary>
        /// The overloads differ only in which lists and signature they take. A missing list becomes
        /// a new empty list, and a missing signature becomes "", so FullBody returns the body
        /// alone.
        /// </summary>
        public Email(string from, List<string> to, string subject, string body)
        {
            Settings.LoadSettings();

            InitilizeParameters(from, to, new List<string>(), new List<string>(), new List<string>(), subject, body, "");
        }

        public Email(string from, List<string> to, string subject, string body, string signature)
        {
            Settings.LoadSettings();

            InitilizeParameters(from, to, new List<string>(), new List<string>(), new List<string>(), subject, body, signature);
        }

        public Email(string from, List<string> to, List<string> cc, string subject, string body)
        {
            Settings.LoadSettings();

            InitilizeParameters(from, to, cc, new List<string>(), new List<string>(), subject, body, "");
        }

        public Email(string from, List<string> to, List<string> cc, string subject, string body, string signature)
        {
            Settings.LoadSettings();

            InitilizeParameters(from, to, cc, new List<string>(), new List<string>(), subject, body, signature);
        }

        public Email(string from, List<string> to, List<string> cc, List<string> bcc, string subject, string body)
        {
            Settings.LoadSettings();

            InitilizeParameters(from, to, cc, bcc, new List<string>(), subject, body, "");
        }

        public Email(string from, List<string> to, List<string> cc, List<string> bcc, string subject, string body, string signature)
        {
            Settings.LoadSettings();

            InitilizeParameters(from, to, cc, bcc, new List<string>(), subject, body, signature);
        }

		
		#endregion Emails

		/// <summary>
		/// Fields are written directly, skipping the property getters, so a null list passed in
		/// stays null until its lazy getter next runs.
		/// </summary>
		private void InitilizeParameters(string from, List<string> to, List<string> cc, List<string> bcc, List<string> attachments, string subject, string body, string signature)
		{
			_response = EmailResponce.UNKOWN;

			_from = from;
			_to = to;
			_cC = cc;
			_bCC = bcc;
			_attachments = attachments;
			_subject = subject;
			_body = body;
			_signature = signature;
			_sendEmail = true;
		}
		#endregion Construtors

        public void Send()
        {
            // The message is created before the try so the finally block disposes it on every
            // path, including the skip return and a failure.
            MailMessage message = new MailMessage();

            try
            {
				// Unselected emails are marked SKIPPED and return before any address is parsed, so
				// they never reach the catch block.
				if (!SendEmail)
				{
					this.Response = EmailResponce.SKIPPED;
					if (Settings.LogAll)
						Logging.AddToLog(string.Format("[Skipped]{0}", this.ToString()));

					return;
				}
				
				// MailAddress parses From here; a null, empty or malformed address throws and is
				// handled below like a send failure.
				message.From = new MailAddress(this.From);

                if (this.To.Count > 0)
                {
                    foreach (string oTo in this.To)
                    {
                        message.To.Add(oTo);
                    }
                }

				// Runs only when the email has no To, CC or BCC entry at all; message.To already
				// holds the To addresses added above.
				if (message.To.Count==0 && this.CC.Count==0 && this.BCC.Count==0)
				{
					message.To.Add(string.Empty);//add empty for exchange
				}

                if (this.CC.Count > 0)
                {
                    foreach (string oCC in this.CC)
                    {
                        message.CC.Add(oCC);
                    }
                }

                if (this.BCC.Count > 0)
                {
                    foreach (string oBCC in this.BCC)
                    {
						message.Bcc.Add(oBCC);
                    }
                }

				if (this.Attachments.Count > 0)
				{
					foreach (string oAttachment in this.Attachments)
					{
						// Each attachment entry is used as a file path.
						message.Attachments.Add(new Attachment(oAttachment, ""));
					}
				}

				message.Subject = this.Subject;
				message.Body = this.FullBody;

				// The transport is read from settings at send time, so a settings change applies
				// to the next Send call.
				switch(Settings.ServerType)
				{
					case ServerType.EXCHANGE:
						SendExchange(message);
						break;
					case ServerType.SMTP:
						SendSMTP(message);
						break;
					default:
						break;
				}

				// Reached only after the chosen path returns without throwing.
				this.Response = EmailResponce.SENT;
				if (Settings.LogAll)
					Logging.AddToLog(string.Format("[Sent]{0}", this.ToString()));
			}
			catch (Exception err)
			{
				// The error text is stored before logging so that ToString, through HasError,
				// writes the Error line into the failure entry. Failures are logged whether or not
				// LogAll is set, unlike sent and skipped emails.
				ErrorMesage = err.Message;
				
				Response = EmailResponce.FAILED;
				Logging.AddToLog(string.Format("[Failed]{0}", this.ToString()));

				// Callers such as the email form's send button still receive the exception after
				// Response and ErrorMesage are set.
				throw err;
			}
			finally
			{
				message.Dispose();
				message=null;
			}
        }    
		
		/// <summary>
        /// Sends Mail through an SMTP server and (optional) Port.
        /// </summary>
		private void SendSMTP(MailMessage mail)
        {
            try
            {
                // Username and password are trimmed, so spaces around them in the settings are not
                // sent.
                NetworkCredential credentials = new NetworkCredential(Settings.SMTPServerUsername.Trim(), Settings.SMTPServerPassword.Trim());
                SmtpClient smtpClient = new SmtpClient(Settings.SMTPServer.Trim());
				// A port of zero or less keeps the SmtpClient default port.
				if (Settings.SMTPPort > 0)
				{
					smtpClient.Port = Settings.SMTPPort;
				}
				smtpClient.EnableSsl = Settings.SMTPEnableSSL;

                // Default credentials are turned off so the configured username and password are
                // the ones offered.
                smtpClient.UseDefaultCredentials = false;
                smtpClient.Credentials = credentials;

                smtpClient.Send(mail);
            }
            catch (Exception ex)
            {
                // The message gets a prefix, so Send stores text such as "SMTP Error: " followed
                // by the original message.
                throw new Exception(string.Format("SMTP Error: {0}", ex.Message));
            }
        }

		/// <summary>
		/// Sends Main through an exchange Server.
		/// Exchange server is initillzied in Setting.cs
		/// </summary>
		private void SendExchange(MailMessage mail)
		{
			try
			{
				// Only the server name is configured here; no port, credentials or SSL are set,
				// unlike the SMTP path.
				SmtpClient sender = new SmtpClient(Settings.ExchangeServer);
				sender.Send(mail);
			}
			catch (Exception ex)
			{
				// The prefix lets the stored error text show which transport failed.
				throw new Exception(string.Format("Exchange Error: {0}", ex.Message));
			}
		}

		/// <summary>
		/// Overide ToString used for log file.
		/// </summary>
		public override string ToString()
		{
			// Used for every log entry. The Error line appears only when HasError is true,
			// recipients are joined by semicolons, and attachments by newlines.
			if (HasError)
			{
				return string.Format("From:{0}\nTo:{1}\nCC:{2}\nBcc:{3}\nSubject:{4}\nBody:{5}\nAttachments:{6}\nError:{7}"
					, this.From
					, this.ToRecipientString
					, this.CCRecipientString
                    , this.BCCRecipientString
                    , this.Subject
                    , this.FullBody
					, this.AttachmentString
					, this.ErrorMesage);
			}
			else
			{
				return string.Format("From:{0}\nTo:{1}\nCC:{2}\nBcc:{3}\nSubject:{4}\nBody:{5}\nAttachments:{6}"
					, this.From
					, this.ToRecipientString
					, this.CCRecipientString
					, this.BCCRecipientString
					, this.Subject
					, this.FullBody
					, this.AttachmentString);
			}
		}
    }
}
