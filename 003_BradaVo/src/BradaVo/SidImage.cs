/*
 * Turns rectangular regions of a natively decoded image into GDI+ bitmaps, optionally resized and
 * saved as BMP. Each query checks the decoder pointer for null first and returns 0 or false
 * without calling native code when it is unset. The scaled path derives a level from the larger
 * size ratio, fetches the region at that level, then resizes it to the exact target size.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace BradaVo
{
	public partial class SidImage
	{
		/// <summary>
		/// Decoder handed to every wrapper call; when null, the accessors below fall back to 0 or
		/// false.
		/// </summary>
		private unsafe ISidsWrapper* m_SidFile;
		private unsafe HINSTANCE__* m_Handle;

		public Bitmap GetBitmap(int cx, int cy, int width, int height)
		{
			return this.GetBitmap(cx, cy, width, height, 0);
		}

		public Bitmap SaveBitmap(string filename, int cx, int cy, int width, int height)
		{
			Bitmap bitmap = null;
			bitmap = this.GetBitmap(cx, cy, width, height);
			if (bitmap != null)
			{
				// The bitmap is still returned after saving, so the caller owns it and must
				// dispose it; null means nothing was written.
				bitmap.Save(filename, ImageFormat.Bmp);
			}
			return bitmap;
		}

		public Bitmap GetScaledBitmap(int cx, int cy, int width, int height, int destWidth, int destHeight)
		{
			Bitmap bitmap = null;
			Bitmap result;
			// Any zero dimension returns null before the ratios are computed, so no infinite ratio
			// or empty Bitmap size is reached.
			if (width == 0 || height == 0 || destWidth == 0 || destHeight == 0)
			{
				result = null;
			}
			else
			{
				double xRatio = (double)destWidth / width;
				double yRatio = (double)destHeight / height;
				double largerRatio;
				// The larger ratio wins: 1000x1000 to 250x500 gives 0.25 and 0.5, so 0.5 is used.
				if (xRatio > yRatio)
				{
					largerRatio = xRatio;
				}
				else
				{
					largerRatio = yRatio;
				}
				int level;
				level = this.GetLevel(largerRatio);
				bitmap = this.GetBitmap(cx, cy, width, height, level);
				if (bitmap == null)
				{
					result = bitmap;
				}
				else
				{
					Size sz = new Size(destWidth, destHeight);
					Bitmap destBmap;
					destBmap = new Bitmap(bitmap, sz);
					// The level-sized source is disposed once its resized copy exists; only
					// destBmap leaves this method.
					bitmap.Dispose();
					result = destBmap;
				}
			}
			return result;
		}

		public Bitmap SaveScaledBitmap(string filename, int cx, int cy, int width, int height, int destWidth, int destHeight)
		{
			Bitmap bitmap = null;
			bitmap = this.GetScaledBitmap(cx, cy, width, height, destWidth, destHeight);
			if (bitmap != null)
			{
				bitmap.Save(filename, ImageFormat.Bmp);
			}
			return bitmap;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool SetPassword(string pwd)
		{
			ushort index;
			sbyte* buffer;
			int length;
			bool result = false;
			if (this.m_SidFile != null)
			{
				length = pwd.Length;
				// Each char is narrowed to its low byte into a zero-terminated malloc buffer,
				// which is freed right after the wrapper call.
				buffer = (sbyte*)Module.@new((uint)(length + 1));
				index = 0;
				while (index < length)
				{
					buffer[index] = (sbyte)pwd[index];
					index += 1;
				}
				buffer[length] = 0;
				result = Module._SetPassword(buffer, this.m_SidFile);
				Module.delete(buffer);
			}
			return result;
		}

		public unsafe int GetWidth()
		{
			int width = 0;
			if (this.m_SidFile != null)
			{
				width = Module._GetWidth(this.m_SidFile);
			}
			return width;
		}

		public unsafe int GetHeight()
		{
			int height = 0;
			if (this.m_SidFile != null)
			{
				height = Module._GetHeight(this.m_SidFile);
			}
			return height;
		}

		public unsafe int GetMaxLevel()
		{
			int maxLevel = 0;
			if (this.m_SidFile != null)
			{
				maxLevel = Module._GetMaxLevel(this.m_SidFile);
			}
			return maxLevel;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool IsFileLoaded()
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				result = Module._IsFileLoaded(this.m_SidFile);
			}
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool HasWorldInfo()
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				result = Module._HasWorldInfo(this.m_SidFile);
			}
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool IsLocked()
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				result = Module._IsLocked(this.m_SidFile);
			}
			return result;
		}

		private double GetScale(int level)
		{
			// Inverse of GetLevel for whole levels: level -2 gives 0.25, level 3 gives 8.
			return 1.0 * Math.Pow(2.0, level);
		}

		private int GetLevel(double scale)
		{
			int result = 0;
			double value = Math.Log10(scale);
			double logTwo = Math.Log10(2.0);
			// This is log2 of the scale, truncated toward zero: 0.5 gives -1, 0.3 gives -1.74 and
			// so -1, and 3 gives 1.58 and so 1.
			result = (int)(value / logTwo);
			return result;
		}
	}
}
