/*
 * Builds the archive that clients receive. Selected data is copied into a DralatiaShare folder,
 * and that folder is then compressed with WinRAR's rar.exe into ClientData\DralatiaNBMShare.rar.
 * UpdateClientData is the entry point: it picks what to copy by type, calls PackageClientData, and
 * returns null on success or an error message. The copy helpers log and rethrow so
 * UpdateClientData can report them, while PackageClientData reports failure through its bool.
 * Copying uses the applicationPath argument but packaging always uses Application.StartupPath, so
 * both must name the same folder.
 */
using System;
using System.Windows.Forms;
using System.IO;
using Microsoft.Win32;

namespace MarketServer.DAL
{
    public class CommonService
    {
        /// <summary>
        /// 更新客户端数据
        /// </summary>
        /// <param name="applicationPath"></param>
        /// <param name="type">
        /// 1、update Data 
        /// 2、update Data And Pic
        /// 3、update Data And RecPic
        /// </param>
        /// <returns></returns>
        public static string UpdateClientData(string applicationPath, int type)
        {
            string share_path;
            try
            {
                // Paths are joined by plain concatenation, so applicationPath must end with a
                // separator. For example, C:\App\ gives C:\App\DralatiaShare.
                share_path = applicationPath + @"DralatiaShare";
                if (!Directory.Exists(share_path))
                {
                    Directory.CreateDirectory(share_path);
                }

                // Type 1 copies only GoodsList.mdb. Type 2 also mirrors the Pic folder, and type 3
                // the RecPic folder. Any other value copies nothing and just repackages what is
                // already in the share folder.
                switch (type)
                {
                    case 1:
                        copyDataToShareFolder(applicationPath);
                        break;
                    case 2:
                        copyAllDataToShareFolder(applicationPath, "Pic");
                        break;
                    case 3:
                        copyAllDataToShareFolder(applicationPath, "RecPic");
                        break;
                }

                // Packaging still runs when a copy helper returned early for a missing database,
                // so the archive can hold the previous copy.
                if (!PackageClientData())
                {
                    return "更新客户端数据时失败!";
                }
                return null;
            }
            catch (Exception ex)
            {
                // Exceptions rethrown by the copy helpers end up here. They are logged again and
                // become the same message as a packaging failure.
                ClassLogService.LogError("更新客户端数据时：", ex);
                return "更新客户端数据时失败!";
            }
        }

        /// <summary>
        /// copy销售数据到共享文件夹
        /// </summary>
        private static void copyDataToShareFolder(string applicationPath)
        {
            try
            {

                // The Data subfolder must exist first because File.Copy does not create
                // directories.
                if (!Directory.Exists(applicationPath + @"DralatiaShare\Data"))
                {
                    Directory.CreateDirectory(applicationPath + @"DralatiaShare\Data");
                }
                string filepath = @"Data\GoodsList.mdb";
                string source = applicationPath + filepath;
                if (!File.Exists(source))
                {
                    // A missing source database only shows a message and returns normally, so the
                    // caller carries on and packages.
                    MessageBox.Show("缺少应用程序所需数据库文件!");
                    return;
                }
                string destination = applicationPath + @"DralatiaShare\" + filepath;
                // Overwrite is true so that each update replaces the earlier copy.
                File.Copy(source, destination, true);
            }
            catch (Exception ex)
            {
                ClassLogService.LogError("向共享文件中复制数据时", ex);
                // throw; keeps the original stack trace so UpdateClientData can log and report the
                // exception.
                throw;
            }
        }
        /// <summary>
        /// copy销售数据到共享文件夹
        /// </summary>
        private static void copyAllDataToShareFolder(string applicationPath, string strFolderName)
        {
            try
            {

                if (!Directory.Exists(applicationPath + @"DralatiaShare\Data"))
                {
                    Directory.CreateDirectory(applicationPath + @"DralatiaShare\Data");
                }
                string filepath = @"Data\GoodsList.mdb";
                string source = applicationPath + filepath;
                if (!File.Exists(source))
                {
                    MessageBox.Show("缺少应用程序所需数据库文件!");
                    return;
                }
                string destination = applicationPath + @"DralatiaShare\" + filepath;
                File.Copy(source, destination, true);

                // After the database, the named folder under applicationPath is mirrored to the
                // same name under DralatiaShare, so Pic goes to DralatiaShare\Pic.
                filepath = strFolderName;
                source = applicationPath + filepath;
                //判断共享文件下是否也有相应的文件夹
                if (Directory.Exists(source))
                {
                    destination = applicationPath + @"DralatiaShare\" + filepath;
                    if (!Directory.Exists(destination))
                    {
                        Directory.CreateDirectory(destination);
                    }
                    // CopyFolder adds and overwrites files but removes none, so files deleted from
                    // the source folder stay in the share copy.
                    CopyFolder(source, destination);
                }
                else
                {
                    // When the source folder is gone, its old copy is deleted from the share
                    // folder so the archive carries no stale files.
                    if (Directory.Exists(applicationPath + @"DralatiaShare\" + filepath))
                    {
                        Directory.Delete(applicationPath + @"DralatiaShare\" + filepath, true);
                    }
                }
            }
            catch (Exception ex)
            {
                ClassLogService.LogError("向客户端文件中复制数据时", ex);
                throw;
            }
        }
        /// <summary>
        /// 传入 sounce 文件路径 以及将要存储的文件路径 destination
        /// </summary>
        /// <param name="source"></param>
        /// <param name="destination"></param>
        public static void CopyFolder(string source, string destination)
        {
            // A trailing separator is added so that entry names can be appended directly. An empty
            // destination throws because index -1 is read.
            if (destination[destination.Length - 1] != Path.DirectorySeparatorChar)
            {
                destination += Path.DirectorySeparatorChar;
            }

            //Create the destination directory

            if (!Directory.Exists(destination))
            {
                Directory.CreateDirectory(destination);
            }

            //Now Create all the directories

            string[] directorys = Directory.GetFileSystemEntries(source);

            // GetFileSystemEntries returns files and subfolders together, so each entry is tested.
            // A folder such as source\sub recurses into destination\sub; a file is copied with
            // overwrite.
            foreach (string directory in directorys)
            {
                //Recursively call this method to create all the child directories.

                if (Directory.Exists(directory))
                {
                    CopyFolder(directory, destination + Path.GetFileName(directory));
                    continue;
                }

                File.Copy(directory, destination + Path.GetFileName(directory), true);
            }
        }

        /// <summary>
        /// 删除文件及文件夹
        /// </summary>
        /// <param name="dir"></param>
        private static void DeleteFolder(string dir)
        {
            // Files are deleted first, then subfolders recursively, and the folder itself last,
            // because Directory.Delete without the recursive flag needs an empty folder. Any
            // exception is swallowed, which can leave the tree partly deleted.
            try
            {
                foreach (string directory in Directory.GetFileSystemEntries(dir))
                {
                    if (File.Exists(directory))
                    {
                        FileInfo fileinfo = new FileInfo(directory);
                        if (fileinfo.Attributes.ToString().IndexOf("Readonly") != 1)
                        {
                            fileinfo.Attributes = FileAttributes.Normal;
                        }
                        File.Delete(directory);
                    }
                    else
                    {
                        DeleteFolder(directory);
                    }
                }
                Directory.Delete(dir);
            }
            catch
            {
            }
        }
        /// <summary>
        /// 将更新的文件打成压缩包
        /// </summary>
        /// <returns></returns>
        public static bool PackageClientData()
        {
            string strRarPath = "";
            // The *.* wildcard together with -r makes rar take every file and subfolder of
            // DralatiaShare.
            string strSourceFileOrFolder = System.Windows.Forms.Application.StartupPath + @"\DralatiaShare\*.*";
            string strTargetFileOrFolder = System.Windows.Forms.Application.StartupPath + @"\ClientData\DralatiaNBMShare.rar";

            // The old archive is removed up front, so the final File.Exists check passes only if
            // this run produced a new one.
            if (File.Exists(strTargetFileOrFolder))
            {
                File.Delete(strTargetFileOrFolder);
            }
            if (!Directory.Exists(System.Windows.Forms.Application.StartupPath + @"\ClientData"))
            {
                Directory.CreateDirectory(System.Windows.Forms.Application.StartupPath + @"\ClientData");
            }
            try
            {
                // Registry.GetValue gives the default "" when the value is absent and null when
                // the key is absent, and Convert.ToString turns null into "" too. An empty path
                // skips rar and ends in false, since the archive no longer exists.
                strRarPath = Convert.ToString(Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\WinRAR.exe", "Path", ""));
            }
            catch
            {
                strRarPath = @"C:\Program Files\WinRAR";
                return false;
            }

            try
            {
                if (!string.IsNullOrEmpty(strRarPath))
                {
                    // The registry value is read as the WinRAR install folder, and the
                    // command-line rar.exe must be inside it.
                    if (!File.Exists(strRarPath + @"\rar.exe"))
                    {
                        return false;
                    }

                    File.Delete(strTargetFileOrFolder);

                    System.Diagnostics.Process process = new System.Diagnostics.Process();
                    System.Diagnostics.ProcessStartInfo startInfo = new System.Diagnostics.ProcessStartInfo();

                    //a 压缩文件包括子目录
                    //-o+ 覆盖已存在的文件
                    startInfo.FileName = strRarPath + @"\rar.exe";
                    // In these switches, a adds files, -r recurses, -ep1 drops the base folder
                    // from stored paths, and -o+ overwrites. With StartupPath C:\App, this runs
                    // rar a -r -ep1 -o+ "C:\App\ClientData\DralatiaNBMShare.rar"
                    // "C:\App\DralatiaShare\*.*".
                    startInfo.Arguments = " a -r -ep1 -o+ " + "\"" + strTargetFileOrFolder + "\"" + " " + "\""
                                    + strSourceFileOrFolder + "\"";
                    startInfo.CreateNoWindow = true;
                    startInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden;
                    process.StartInfo = startInfo;
                    process.Start();
                    // This blocks until rar finishes. Its exit code is not read, so success is
                    // judged only by the archive existing afterwards.
                    process.WaitForExit();
                    process.Dispose();
                }
            }
            catch
            {
                return false;
            }
            if (!File.Exists(strTargetFileOrFolder))
            {
                return false;
            }

            return true;
        }
    }
}
