using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace BradaVo
{
	public partial class SidImage
	{
		/// <summary>
		/// Opens the file with the native decoder object, made on the first call and reused after;
		/// true means the file was opened.
		/// </summary>
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool LoadFile(string filename)
		{
			MyString path = new MyString(filename);
			if (this.m_SidFile == null)
			{
				this.m_SidFile = (ISidsWrapper*)Module.@new((uint)sizeof(ISidsWrapper));
			}
			bool result = Module._LoadFile(path.GetAnsiCharArray(), this.m_SidFile);
			Module.delete(path.GetAnsiCharArray());
			return result;
		}

		/// <summary>
		/// The region of full-size pixels read at the level's scale (see GetScale): level -1 gives
		/// a bitmap of half the region's width and height. Null when nothing can be read.
		/// </summary>
		public unsafe Bitmap GetBitmap(int cx, int cy, int width, int height, int level)
		{
			Bitmap bitmap = null;
			if (this.m_SidFile != null)
			{
				HBITMAP__* region = Module._GetBitmap(cx, cy, width, height, level, this.m_SidFile);
				if (region != null)
				{
					bitmap = new Bitmap(region->Width, region->Height, PixelFormat.Format32bppArgb);
					BitmapData data = bitmap.LockBits(new Rectangle(0, 0, region->Width, region->Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
					int rowBytes = region->Width * 4;
					for (int row = 0; row < region->Height; row++)
					{
						Buffer.MemoryCopy(region->Bits + row * rowBytes, (byte*)data.Scan0 + row * data.Stride, rowBytes, rowBytes);
					}
					bitmap.UnlockBits(data);
					// The caller owns the native region and frees it with the native delete.
					Module.delete(region);
				}
			}
			return bitmap;
		}

		/// <summary>
		/// The world getters write their value only when the file has world info.
		/// </summary>
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GetXResolution(ref double XResolution)
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				fixed (double* value = &XResolution)
				{
					result = Module._GetXResolution(value, this.m_SidFile);
				}
			}
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GetYResolution(ref double YResolution)
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				fixed (double* value = &YResolution)
				{
					result = Module._GetYResolution(value, this.m_SidFile);
				}
			}
			return result;
		}

		/// <summary>
		/// Coordinate of the upper-left point of the raster.
		/// </summary>
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GetXU(ref double XU)
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				fixed (double* value = &XU)
				{
					result = Module._GetXU(value, this.m_SidFile);
				}
			}
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GetYU(ref double YU)
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				fixed (double* value = &YU)
				{
					result = Module._GetYU(value, this.m_SidFile);
				}
			}
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GetXRotate(ref double xRotation)
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				fixed (double* value = &xRotation)
				{
					result = Module._GetXRotate(value, this.m_SidFile);
				}
			}
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GetYRotate(ref double yRotation)
		{
			bool result = false;
			if (this.m_SidFile != null)
			{
				fixed (double* value = &yRotation)
				{
					result = Module._GetYRotate(value, this.m_SidFile);
				}
			}
			return result;
		}
	}
}
