/*
 * Holds one static connection to a company data folder through an SDO engine workspace, and offers
 * helpers that create objects in that workspace or read and patch raw bytes of files inside
 * TargetFolder. Login must run first: it sets TargetFolder, builds the engine, adds the named
 * workspace and connects it, and Logout releases all three in turn. Every binary helper resolves
 * its file name against TargetFolder. Most of them swallow errors and return a fallback value
 * (false, "", 0, an empty array or -1). The typed BinaryPatchFile overloads instead pass the
 * exception on.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using FenveTec;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
	public static class SDO
	{
		/// <summary>
		/// The workspace collection comes from the engine, and _oWs is the single workspace added
		/// to it under SDOWorkspace. Both stay null until Login and become null again after Logout;
		/// the Create methods test _oWs for that.
		/// </summary>
		private static Workspaces _oWSs;
		private static WorkSpace _oWs;
        public static ITrialBalanceValueList TrialBalanceList { get; set; }

		private const string SDOWorkspace = "SageHermes";

		private const String S50AccountsService = "Sage 50 Accounts Service v24";
		private const String LegacyFile = "legacy.dta";
		private const int ServiceTimeout = 30000; //30 seconds

        private static ISdoEngine _oSDO;
		/// <summary>
		/// Reads from the engine that Login sets and Logout clears, so it only has a value while
		/// logged in.
		/// </summary>
		public static string LastError
		{
			get { return _oSDO.LastError; }
		}

		public static string TargetFolder { get; set; }

		public static bool Login(string spath ="",string sUser = "SDK", string sPassword = "")
        {
            _oSDO = new SdoEngine();

            // With no path given, SelectCompany picks a folder under SageDataRootPath; otherwise
            // spath is used as given.
            TargetFolder = (String.IsNullOrEmpty(spath)) ? _oSDO.SelectCompany(SageMigration.SageDataRootPath): spath;

            _oSDO = new SdoEngine ();
            _oWSs = _oSDO.Workspaces();
            _oWs = (WorkSpace)_oWSs.Add(SDOWorkspace);
            _oSDO.StartLogging(@"c:\develop\sdolog.txt", 1);

            // A blank folder skips Connect, leaving the workspace added but unconnected, and Login
            // still returns true.
            if (!TargetFolder.IsBlank())
            {
                // ReSharper disable once SuspiciousTypeConversion.Global
                ((IWorkSpace)_oWs).Connect(TargetFolder, sUser, sPassword, SDOWorkspace);
            }

            return true;

        }

        //Logout of current DLL
        public static void Logout()
		{
			// A non-null workspace marks an active login, so a second Logout call does nothing
			// once the fields are nulled.
			if (_oWs != null)
			{
				_oWSs.Clear();
				_oWs.Disconnect();
				
				// ReleaseComObject returns the wrapper's remaining reference count, so looping
				// until it reaches zero drops every runtime reference. IsComObject skips objects
				// that are not COM wrappers.
				do { } while (Marshal.IsComObject(_oWs) && Marshal.ReleaseComObject(_oWs) != 0);
				do { } while (Marshal.IsComObject(_oWSs) && Marshal.ReleaseComObject(_oWSs) != 0);
				_oSDO.Release();

				_oWs = null;
				_oWSs = null;
				_oSDO = null;
			}
		}


		/// <summary>
		/// The service is stopped while the marker file is created and restarted afterwards.
		/// ServiceTimeout, in milliseconds, bounds each stop and start.
		/// </summary>
		private static void SetLegacyMode()
		{
			ServiceHandler oSrv = new ServiceHandler();
			oSrv.StopService(S50AccountsService, ServiceTimeout);
			File.Create(Path.Combine(TargetFolder, LegacyFile));
			oSrv.StartService(S50AccountsService, ServiceTimeout);
		}


		//Clear legacy mode
		private static void ClearLegacyMode()
		{
			ServiceHandler oSrv = new ServiceHandler();
			oSrv.StopService(S50AccountsService, ServiceTimeout);
			File.Delete(Path.Combine(TargetFolder, LegacyFile));
			oSrv.StartService(S50AccountsService, ServiceTimeout);
		}

		public static Object CreateObject(string sObjectName)
		{
			return _oWs == null ? null : _oWs.CreateObject(sObjectName);

		}

		public static ISDORecord CreateRecordObject(string sObjectName)
		{
			return (ISDORecord)(_oWs == null ? null : _oWs.CreateObject(sObjectName));
		}

		public static ISDOFile CreateFileObject(string sObjectName)
		{
			return (ISDOFile)(_oWs == null ? null : _oWs.CreateObject(sObjectName));
		}

		/// <summary>
		/// Unlike the other Create methods, this one has no null check on the workspace.
		/// </summary>
		public static ESubmissionSetting CreateESubmissionSettingObject()
		{
			return (ESubmissionSetting)_oWs.CreateESubmissionSetting();
		}

		///Empty an existing file
		public static void ZapFile(String filename)
		{
			try
			{
				// File.CreateText creates the file or truncates an existing one, so the file ends
				// up zero length. Any failure is dropped without a signal to the caller.
				using (StreamWriter oS = File.CreateText(Path.Combine(TargetFolder, filename)))
				{
					oS.Write("");

					GC.Collect();
					GC.WaitForPendingFinalizers();
					GC.Collect();

				}
			}
			catch (Exception)
			{
				return;
			}

		}

		///Patch to an existing file
		public static bool BinaryPatchFile(string filename, int offset, string value, int size)
		{
			// A null value counts as success and leaves the file untouched.
			if (value == null)
			{
				return true;
			}
			try
			{
				// FileMode.Open requires the file to exist, and any failure returns false. With
				// size 1 or less the loop writes nothing and only the zero byte is written.
				using (BinaryWriter oB = new BinaryWriter(File.Open(Path.Combine(TargetFolder, filename), FileMode.Open), System.Text.Encoding.GetEncoding(1252)))
				{
					oB.Seek(offset, SeekOrigin.Begin);
					// Writes size - 1 characters from value, space-padded or cut off to fit, then
					// a terminator. Example: value "AB", size 5 writes 'A','B',' ',' ' and then
					// a zero byte. Each character takes one byte of the Windows code page 1252.
					for (int i = 0; i < size - 1; i++)
					{
						oB.Write(i < value.Length ? Convert.ToChar(value.Substring(i, 1)) : Convert.ToChar(" "));
					}
					oB.Write((byte)0); //null string
					return true;
				}
			}
			catch (Exception)
			{
				return false;
			}
		}

		///Read from existing file
		public static String BinaryReadString(string filename, int offset, int size)
		{

			try
			{
				using (
					BinaryReader oB = new BinaryReader(File.Open(Path.Combine(TargetFolder, filename), FileMode.Open)))
				{
					// The offset is skipped by reading and discarding bytes. If the file is
					// shorter than offset plus size, the result is shorter than size.
					oB.ReadBytes(offset);
					Byte[] bR = oB.ReadBytes(size);
					// ASCII decoding turns any byte above 127 into '?'. Example: offset 10, size 4
					// decodes bytes 10 to 13.
					return System.Text.Encoding.ASCII.GetString(bR);
				}
			}
			catch (Exception)
			{
				//error
			}
			return "";
		}

		///Read from existing file
		public static int BinaryReadInt(string filename, int offset)
		{

			try
			{
				using (
					BinaryReader oB = new BinaryReader(File.Open(Path.Combine(TargetFolder, filename), FileMode.Open)))
				{
					oB.ReadBytes(offset);
					// Reads four little-endian bytes. Too few bytes throws, and the catch then
					// yields 0, the same as a stored zero.
					return oB.ReadInt32();
				}
			}
			catch (Exception)
			{
				//error
			}
			return 0;
		}

		///Read from existing file
		public static Byte[] BinaryReadBlock(string filename, int offset, int size)
		{

			try
			{
				using (
					BinaryReader oB = new BinaryReader(File.Open(Path.Combine(TargetFolder, filename), FileMode.Open)))
				{
					oB.ReadBytes(offset);
					// May return fewer than size bytes when the file ends early.
					return oB.ReadBytes(size);
				}
			}
			catch (Exception)
			{
				//error
			}
			return new Byte[0];
		}

		///Write to existing file
		public static void BinaryWriteBlock(string filename, int offset, int size, Byte[] block)
		{

			try
			{
				using (BinaryWriter oB = new BinaryWriter(File.Open(Path.Combine(TargetFolder, filename), FileMode.Open)))
				{
					oB.Seek(offset, SeekOrigin.Begin);
					// The block must hold at least size bytes; otherwise the exception is dropped
					// and nothing is written.
					oB.Write(block, 0, size);
				}
			}
			catch (Exception)
			{
				//error
			}

		}

		///Patch to an existing file
		public static void BinaryPatchFile(string filename, int offset, byte value)
		{
			// The dynamic call lets the runtime type pick BinaryWriter.Write. A byte writes 1
			// byte, a short 2, an int 4 and a double 8, all little-endian.
			BinaryPatchFileDynamic(filename, offset, value);
		}

		///Patch to an existing file
		public static void BinaryPatchFile(string filename, int offset, int value)
		{
			BinaryPatchFileDynamic(filename, offset, value);
		}

		///Patch to an existing file
		public static void BinaryPatchFile(string filename, int offset, double value)
		{
			BinaryPatchFileDynamic(filename, offset, value);
		}

		///Patch to an existing file
		public static void BinaryPatchFile(string filename, int offset, short value)
		{
			BinaryPatchFileDynamic(filename, offset, value);
		}

		private static void BinaryPatchFileDynamic(string filename, int offset, dynamic value)
		{
			if (value == null)
			{
				return;
			}

			BinaryWriter oB = null;
			try
			{
				// Opening with FileMode.Open means a missing file throws; the catch passes it on to
				// the importer, which reports it.
				using (oB = new BinaryWriter(File.Open(Path.Combine(TargetFolder, filename), FileMode.Open, FileAccess.ReadWrite)))
				{
					oB.Seek(offset, SeekOrigin.Begin);
					oB.Write(value);
				}
				return;
			}
			catch (Exception)
			{
				throw;
			}
			finally
			{
				// Forces a collection with finalizers only when the writer was created.
				if (oB != null)
				{
					GC.Collect();
					GC.WaitForPendingFinalizers();
					GC.Collect();
				}
			}
		}

		///Get next record offset
		public static int NextRecordBinaryOffset(string filename)
		{
			int nextRecordBinaryOffset;
			try
			{
				// FileShare.ReadWrite lets the length be read while other handles still have the
				// file open for writing.
				using (
					BinaryReader oB =
						new BinaryReader(new FileStream(Path.Combine(TargetFolder, filename), FileMode.Open,
														FileAccess.Read, FileShare.ReadWrite)))
				{
					// Moving to the end and reading the position gives the file length, so a
					// 2048-byte file returns 2048 as the offset for an appended record. Any
					// failure returns -1.
					oB.BaseStream.Position = oB.BaseStream.Length;
					nextRecordBinaryOffset = (int)oB.BaseStream.Position;
				}
			}
			catch (Exception)
			{
				nextRecordBinaryOffset = -1;
			}
			finally
			{
				GC.Collect();
				GC.WaitForPendingFinalizers();
				GC.Collect();
			}
			return nextRecordBinaryOffset;
		}
	}
}
