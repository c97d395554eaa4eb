/*
 * Holds five string properties, each backed by a private field, which callers fill in one by one
 * and pass around together as a single record.
 */
namespace Privano.Neo.Afp.DataAccess
{
    public class LoggingData
    {
        private string _Protocol;

        public string Protocol
        {
            get { return _Protocol; }
            set { _Protocol = value; }
        }

        private string _UserName;

        public string UserName
        {
            get { return _UserName; }
            set { _UserName = value; }
        }

        /// <summary>
        /// Plain text with no check, so nothing here limits it to particular values.
        /// </summary>
        private string _SendOrReceive;

        public string SendOrReceive
        {
            get { return _SendOrReceive; }
            set { _SendOrReceive = value; }
        }

        private string _FileName;

        public string FileName
        {
            get { return _FileName; }
            set { _FileName = value; }
        }

        private string _FlowName;

        public string FlowName
        {
            get { return _FlowName; }
            set { _FlowName = value; }
        }

        /// <summary>
        /// Sets every field to an empty string, so a property read before any assignment returns
        /// empty rather than null, although the setters still accept null.
        /// </summary>
        public LoggingData()
        {
            _Protocol = string.Empty;
            _UserName = string.Empty;
            _SendOrReceive = string.Empty;
            _FileName = string.Empty;
            _FlowName = string.Empty;
        }
    }
}
