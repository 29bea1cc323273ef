/*
 * Resizes a file's associated icon to the system small or large icon size. A path that names no
 * file gets the generic application icon instead.
 */
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Manage
{
	/// <summary>
	/// 取得文件关联的图标（小图标或大图标）；返回新的图标，由调用者释放。
	/// </summary>
	public class ExtractIcon
	{
		public enum IconType
		{
			SmallIcon,
			LargeIcon
		}

		public static Icon GetIcon(string path, IconType type)
		{
			//列表中的文本带有API留下的空字符，路径到第一个空字符为止
			int end = path.IndexOf('\0');
			if (end >= 0)
			{
				path = path.Substring(0, end);
			}
			Size size = type == IconType.SmallIcon ? SystemInformation.SmallIconSize : SystemInformation.IconSize;
			//路径不是文件（空的、未输入完的）时，使用通用的应用程序图标
			if (!File.Exists(path))
			{
				return new Icon(SystemIcons.Application, size);
			}
			// The extracted icon is disposed once the resized copy exists, and only that copy is
			// returned.
			using (Icon icon = Icon.ExtractAssociatedIcon(path))
			{
				return new Icon(icon, size);
			}
		}
	}
}
