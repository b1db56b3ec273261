using System;
using System.Net;
using System.Text;
using System.Threading;

namespace LyricsFinder
{
	// Fetches an address on a background thread and hands the answer's body to a callback,
	// or "error" on any failure.
	public class WebRequestThread
	{
		public delegate void delegateType(string answer);

		public void startRequest(string url, delegateType callback)
		{
			Thread thread = new Thread(delegate()
			{
				string answer;
				try
				{
					WebClient client = new WebClient();
					client.Encoding = Encoding.UTF8;
					answer = client.DownloadString(url);
				}
				catch
				{
					answer = "error";
				}
				callback(answer);
			});
			thread.IsBackground = true;
			thread.Start();
		}
	}
}
