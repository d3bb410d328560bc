namespace Dravarel.MGDS
  {
  /// <summary>
  /// Specifies an MGDS Color Pen or Tool Index.
  /// </summary>
  /// 
  /// <remarks>
  /// User Color Pens are indexed from 1 to 30 within MGDS.
  /// 
  /// The values can be between 0: Background, 1: Col1 to Col30 and 
  /// -1: Select. A definition of 256: Max is generic to all color based pens.
  /// </remarks>
  /// 
  public class Col
    {
    /// <summary>
    /// MGDS Color 0, Background or Paper.
    /// </summary>
    public const int Background			=  0;	// Color 0  (Background)
    /// <summary>
    /// MGDS Color 1.
    /// </summary>
    /// <remarks>
    /// The remaining colors are denoted from Col1 through Col30.
    /// </remarks>
    public const int Col1				=  1;	// Color 1	
    /// <summary>
    /// MGDS Color 2. 
    /// </summary>
    public const int Col2				=  2;	// Color 2
    /// <summary>
    /// MGDS Color 3.
    /// </summary>
    public const int Col3				=  3;	// Color 3
    /// <summary>
    /// MGDS Color 4.
    /// </summary>
    public const int Col4				=  4;	// Color 4
    /// <summary>
    /// MGDS Color 5.
    /// </summary>
    public const int Col5				=  5;	// Color 5
    /// <summary>
    /// MGDS Color 6.
    /// </summary>
    public const int Col6				=  6;	// Color 6
    /// <summary>
    /// MGDS Color 7.
    /// </summary>
    public const int Col7				=  7;	// Color 7
    /// <summary>
    /// MGDS Color 8.
    /// </summary>
    public const int Col8				=  8;	// Color 8
    /// <summary>
    /// MGDS Color 9.
    /// </summary>
    public const int Col9				=  9;	// Color 9
    /// <summary>
    /// MGDS Color 10.
    /// </summary>
    public const int Col10				= 10;	// Color 10
    /// <summary>
    /// MGDS Color 11.
    /// </summary>
    public const int Col11				= 11;	// Color 11
    /// <summary>
    /// MGDS Color 12.
    /// </summary>
    public const int Col12				= 12;	// Color 12
    /// <summary>
    /// MGDS Color 13.
    /// </summary>
    public const int Col13				= 13;	// Color 13
    /// <summary>
    /// MGDS Color 14.
    /// </summary>
    public const int Col14				= 14;	// Color 14
    /// <summary>
    /// MGDS Color 15.
    /// </summary>
    public const int Col15				= 15;	// Color 15
    /// <summary>
    /// MGDS Color 16.
    /// </summary>
    public const int Col16				= 16;	// Color 16
    /// <summary>
    /// MGDS Color 17.
    /// </summary>
    public const int Col17				= 17;	// Color 17
    /// <summary>
    /// MGDS Color 18.
    /// </summary>
    public const int Col18				= 18;	// Color 18
    /// <summary>
    /// MGDS Color 19.
    /// </summary>
    public const int Col19				= 19;	// Color 19
    /// <summary>
    /// MGDS Color 20.
    /// </summary>
    public const int Col20				= 20;	// Color 20
    /// <summary>
    /// MGDS Color 21.
    /// </summary>
    public const int Col21				= 21;	// Color 21
    /// <summary>
    /// MGDS Color 22.
    /// </summary>
    public const int Col22				= 22;	// Color 22
    /// <summary>
    /// MGDS Color 23.
    /// </summary>
    public const int Col23				= 23;	// Color 23
    /// <summary>
    /// MGDS Color 24.
    /// </summary>
    public const int Col24				= 24;	// Color 24
    /// <summary>
    /// MGDS Color 25.
    /// </summary>
    public const int Col25				= 25;	// Color 25
    /// <summary>
    /// MGDS Color 26.
    /// </summary>
    public const int Col26				= 26;	// Color 26
    /// <summary>
    /// MGDS Color 27.
    /// </summary>
    public const int Col27				= 27;	// Color 27
    /// <summary>
    /// MGDS Color 28.
    /// </summary>
    public const int Col28				= 28;	// Color 28
    /// <summary>
    /// MGDS Color 29.
    /// </summary>
    public const int Col29				= 29;	// Color 29
    /// <summary>
    /// MGDS Color 30.
    /// </summary>
    public const int Col30				= 30;	// Color 30
    /// <summary>
    /// MGDS Maximum Color.
    /// </summary>
    public const int Max				= 256;	// \c256
    /// <summary>
    /// MGDS Select.
    /// </summary>
    /// <remarks>
    /// 
    /// This value can be used to enquire the color of a selected object, 
    /// the colors of its elements, or attributes.
    /// </remarks>
    public const int Select			  = -1;	// Select

    /// <summary>
    /// Col is only a set of constants, so the private constructor stops instances being made.
    /// Values outside Background through Col30 are used as markers: Max (256) is generic to all
    /// color-based pens, and Select (-1) asks for the color of a selected object.
    /// </summary>
    private Col() {}
    }//Col

  /// <summary>
  /// Specifies the MGDS phase to be used by graphic objects such as
  /// the Move Object and Mask Tools.
  /// </summary>
  /// 
  public class PhaseNum
    {
    /// <summary>
    /// MGDS Phase as Fast Draw.
    /// </summary>
    public const int FastDraw		=  -2;	// Phase as Fast Draw
    /// <summary>
    /// Negative phase values are special markers rather than ordinary phase numbers. FastDraw uses
    /// -2, and a new marker must not clash with it.
    /// </summary>
    private PhaseNum() {}
    }//PhaseNum

  /// <summary>
  /// Specifies the start and end vertices for wide rectangles, flash, and
  /// cut line tools.
  /// </summary>
  /// 
  /// <remarks>
  /// The values are -1: Start for the start vertex and -2: End for the
  /// end vertex.
  /// </remarks>
  ///
  public class VertexAt
    {
    /// <summary>
    /// Start.
    /// </summary>
    public const int Start		=  -1;	// Start
    /// <summary>
    /// End.
    /// </summary>
    public const int End		=  -2;	// At End
    /// <summary>
    /// Start and End are negative so that they cannot be mistaken for a real zero-based vertex
    /// index. The private constructor stops instances being made.
    /// </summary>
    private VertexAt() {}
    }//VertexAt
  }//Dravarel.MGDS
