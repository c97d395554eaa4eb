/*
 * Wraps a reply body of any type; the file constructor stores the given FileInfo.
 */
using System.IO;

namespace Privano.Neo.JxClient
{
    public class Response
    {
        public object Body { get; set; }

        public Response()
        {
            Body = null;
        }

        public Response(FileInfo file) : this()
        {
            Body = file;
        }
    }
}
