/*
 * Runs a one-shot HTTP listener on the loopback interface to catch a browser redirect.
 * StartLoopback binds a free port and returns the base URL. AcceptConnection then waits for one
 * connection, rebuilds the full requested URL from its request line, answers with a fixed HTML
 * page and stops the listener two seconds later. StartLoopback must run first, since it creates
 * the listener and the base URL that AcceptConnection reads.
 */
using System;
using System.Text;
using System.Net.Sockets;
using System.Net;
using System.IO;
using Infragistics.Reveal;
using System.Threading.Tasks;

namespace Infragistics
{
    internal class DesktopOAuthBrowserHandler
    {
        static readonly ILogger wLogger = LoggerFactory.Instance.GetLogger("DesktopOAuthBrowserHandler");
		public DesktopOAuthBrowserHandler()
		{ 	
		}
		
        /// <summary>
        /// Encoded once per instance; its byte length, not its character count, becomes the
        /// Content-Length header.
        /// </summary>
        readonly byte[] successHtmlResponse = Encoding.UTF8.GetBytes("<html><body>\n" +
            "<p>All done!</p>\n" +
            "<p>You can close this window now and go back to the app</p>\n" +
            "</body></html>\n");

		TcpListener listener;

		string redirectURI;

		public string StartLoopback()
		{
			listener = new TcpListener(IPAddress.Loopback, 0);
			listener.Start();

			var port = ((IPEndPoint)listener.LocalEndpoint).Port;
			redirectURI = $"http://{IPAddress.Loopback}:{port}";
			wLogger.Info("Loopback Redirect URI: " + redirectURI);

			return redirectURI;
		}

		public Task<string> AcceptConnection()
		{
			return listener.AcceptTcpClientAsync().Then((client) =>
			{
				string url;

				try
				{
					url = ReadUrlFromTcpClient(client, redirectURI);
				}
				catch (Exception ex)
				{
					wLogger.Error("Failed to process incoming loopback request: {}", ex);
					// A read failure faults the returned task with the same exception and skips
					// both the response and the delayed stop.
					return Task.FromException<string>(ex);
				}

				// Only the part before '?' is logged; url is null when the stream ended without
				// any GET line.
				wLogger.Debug("Redirect received: {}", url?.Split('?')[0]);

				try
				{
					WriteTcpResponse(client, successHtmlResponse);
				
					client.Close();					
				} 
				catch (Exception ex)
				{									
					wLogger.Error("Failed to cleanup after a connection for the loopback was received: {}", ex);
				}		
				
				// Stop the listener after a short delay
				Task.Delay(2000).ContinueWith((t) =>
				{
					listener.Stop();
					Console.WriteLine("HTTP server stopped.");
				});
				// The URL is returned at once, without waiting for the delayed listener stop.
				return Task.FromResult(url);
			}).Unwrap();
		}

        static string ReadUrlFromTcpClient(TcpClient client, string baseUrl)
        {
            var reader = new StreamReader(client.GetStream(), Encoding.UTF8, true, 1024, true);

            string result;
            while ((result = reader.ReadLine()) != null)
            {
                if (result.ToLowerInvariant().StartsWith("get"))
                {
                    string[] tokens = result.Split(new char[] { ' ' });

                    string retVal;
                    if (tokens.Length > 1)
                    {
                        retVal = tokens[1].Trim();
                    }
                    else
                    {
                        retVal = result.Substring(3).Trim();
                    }
                    return baseUrl + retVal;
                }
            }

            return null;
        }

        static void WriteTcpResponse(TcpClient client, byte[] buffer)
        {
            var networkStream = client.GetStream();

            var writer = new StreamWriter(networkStream, Encoding.ASCII);

            writer.Write("HTTP/1.0 200 OK");
            writer.Write(Environment.NewLine);
            writer.Write("Content-Type: text/html; charset=UTF-8");
            writer.Write(Environment.NewLine);
            writer.Write("Content-Length: " + buffer.Length.ToString());
            writer.Write(Environment.NewLine);
            writer.Write(Environment.NewLine);
            // Flushing the text writer first puts the header lines on the stream ahead of the raw
            // body bytes.
            writer.Flush();

            // Now write out our buffer onto the network stream
            networkStream.Write(buffer, 0, buffer.Length);
        }
    }
}
