''' <summary>
''' Wraps a parameter record as named String properties on top of the clsByte base. Each property
''' passes a private items value to the base GetValue or SetValue, and that value indexes the _siz
''' and _pos tables. Init fills those tables in enum order and then hands the field count to
''' MyBase.Init. The sizes set before that call add up to &amp;H800, the same size Moto1K receives
''' afterwards, so Moto1K equals the combined size of every other field. Two fields, s_erase_block
''' and s_prm_str, have an indexed property with 16-size elements and a parameterless one over their
''' whole array slot. Clone and CopyTo move a record by handing this instance's buffer to another
''' instance's SetData.
''' </summary>
Public Class _S_ParaChr
    Inherits clsByte

    ''' <summary>
    ''' Init must come first: it allocates _siz and _pos and passes the item count to the base, and
    ''' only after that does the base Clear run on the new instance.
    ''' </summary>
    Public Sub New()
        Init()
        Clear()
    End Sub

    ''' <summary>
    ''' Moto1K has size &amp;H800 after Init, the total of all other sizes listed there, so it reads
    ''' or writes a value as large as the whole field list rather than a single field.
    ''' </summary>
    Public Property Moto1K() As String
        Get
            Return GetValue(items.Moto1K)
        End Get
        Set(ByVal Value As String)
            SetValue(items.Moto1K, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_id_1 has size 2 and s_id_2 size 6 in Init; like every property here, the value is
    ''' exchanged as a String and the base maps it into the slot.
    ''' </summary>
    Public Property s_id_1() As String
        Get
            Return GetValue(items.s_id_1)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_id_1, Value)
        End Set
    End Property
    Public Property s_id_2() As String
        Get
            Return GetValue(items.s_id_2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_id_2, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_mcu has a 40-size slot, one of the larger text-sized fields near the start of the list.
    ''' </summary>
    Public Property s_mcu() As String
        Get
            Return GetValue(items.s_mcu)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_mcu, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_card_buf_size, s_tgt_buf_size and s_pc_card_size each have size 8 in Init.
    ''' </summary>
    Public Property s_card_buf_size() As String
        Get
            Return GetValue(items.s_card_buf_size)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_card_buf_size, Value)
        End Set
    End Property
    Public Property s_tgt_buf_size() As String
        Get
            Return GetValue(items.s_tgt_buf_size)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_buf_size, Value)
        End Set
    End Property
    Public Property s_pc_card_size() As String
        Get
            Return GetValue(items.s_pc_card_size)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_pc_card_size, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_code has size 40 and the following s_reserv00 has 128; the sizes from s_id_1 through
    ''' s_reserv00 add up to 240.
    ''' </summary>
    Public Property s_code() As String
        Get
            Return GetValue(items.s_code)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_code, Value)
        End Set
    End Property
    Public Property s_reserv00() As String
        Get
            Return GetValue(items.s_reserv00)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv00, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_mcu_first and s_mcu_last are a pair of size-8 slots.
    ''' </summary>
    Public Property s_mcu_first() As String
        Get
            Return GetValue(items.s_mcu_first)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_mcu_first, Value)
        End Set
    End Property
    Public Property s_mcu_last() As String
        Get
            Return GetValue(items.s_mcu_last)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_mcu_last, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_option_flag and s_write_flag have size 4 each, then six size-2 fields follow from
    ''' s_block_alignment to s_ldata_chk before the size-4 s_reserv_8_b.
    ''' </summary>
    Public Property s_option_flag() As String
        Get
            Return GetValue(items.s_option_flag)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_option_flag, Value)
        End Set
    End Property
    Public Property s_write_flag() As String
        Get
            Return GetValue(items.s_write_flag)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_write_flag, Value)
        End Set
    End Property
    Public Property s_block_alignment() As String
        Get
            Return GetValue(items.s_block_alignment)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_block_alignment, Value)
        End Set
    End Property
    Public Property s_read_verify_mode() As String
        Get
            Return GetValue(items.s_read_verify_mode)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_read_verify_mode, Value)
        End Set
    End Property
    Public Property s_buffer_ram_initial_moder() As String
        Get
            Return GetValue(items.s_buffer_ram_initial_moder)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_buffer_ram_initial_moder, Value)
        End Set
    End Property
    Public Property s_sum_mode() As String
        Get
            Return GetValue(items.s_sum_mode)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_sum_mode, Value)
        End Set
    End Property
    Public Property s_reserv_8_a() As String
        Get
            Return GetValue(items.s_reserv_8_a)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv_8_a, Value)
        End Set
    End Property
    Public Property s_ldata_chk() As String
        Get
            Return GetValue(items.s_ldata_chk)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_ldata_chk, Value)
        End Set
    End Property
    Public Property s_reserv_8_b() As String
        Get
            Return GetValue(items.s_reserv_8_b)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv_8_b, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_version_no has size 12 and s_mp_no 28; with s_reserv01 (64) and s_tgt_define1 (128), the
    ''' running total of sizes reaches 512.
    ''' </summary>
    Public Property s_version_no() As String
        Get
            Return GetValue(items.s_version_no)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_version_no, Value)
        End Set
    End Property
    Public Property s_mp_no() As String
        Get
            Return GetValue(items.s_mp_no)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_mp_no, Value)
        End Set
    End Property
    Public Property s_reserv01() As String
        Get
            Return GetValue(items.s_reserv01)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv01, Value)
        End Set
    End Property
    Public Property s_tgt_define1() As String
        Get
            Return GetValue(items.s_tgt_define1)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_define1, Value)
        End Set
    End Property
    ''' <summary>
    ''' The four s_adset_ properties are all size 8 in Init.
    ''' </summary>
    Public Property s_adset_first() As String
        Get
            Return GetValue(items.s_adset_first)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_adset_first, Value)
        End Set
    End Property
    Public Property s_adset_last() As String
        Get
            Return GetValue(items.s_adset_last)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_adset_last, Value)
        End Set
    End Property
    Public Property s_adset_rom() As String
        Get
            Return GetValue(items.s_adset_rom)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_adset_rom, Value)
        End Set
    End Property
    Public Property s_adset_offset() As String
        Get
            Return GetValue(items.s_adset_offset)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_adset_offset, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_current_file has size 28, with s_curfile_date and s_curfile_time at 4 each.
    ''' </summary>
    Public Property s_current_file() As String
        Get
            Return GetValue(items.s_current_file)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_current_file, Value)
        End Set
    End Property
    Public Property s_curfile_date() As String
        Get
            Return GetValue(items.s_curfile_date)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_curfile_date, Value)
        End Set
    End Property
    Public Property s_curfile_time() As String
        Get
            Return GetValue(items.s_curfile_time)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_curfile_time, Value)
        End Set
    End Property
    Public Property s_reserv011() As String
        Get
            Return GetValue(items.s_reserv011)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv011, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_out_first and s_out_last are a pair of size-8 slots, followed by the size-40 s_reserv02.
    ''' </summary>
    Public Property s_out_first() As String
        Get
            Return GetValue(items.s_out_first)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_out_first, Value)
        End Set
    End Property
    Public Property s_out_last() As String
        Get
            Return GetValue(items.s_out_last)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_out_last, Value)
        End Set
    End Property
    Public Property s_reserv02() As String
        Get
            Return GetValue(items.s_reserv02)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv02, Value)
        End Set
    End Property
    Public Property s_tgt_define2() As String
        Get
            Return GetValue(items.s_tgt_define2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_define2, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_user_id has size 96; after it the running total of sizes is 768.
    ''' </summary>
    Public Property s_user_id() As String
        Get
            Return GetValue(items.s_user_id)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_user_id, Value)
        End Set
    End Property
    ''' <summary>
    ''' The seven s_hst_ properties and s_reserv03 are all size 4, so these eight fields add 32 and
    ''' bring the running total to 800.
    ''' </summary>
    Public Property s_hst_baud() As String
        Get
            Return GetValue(items.s_hst_baud)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_baud, Value)
        End Set
    End Property
    Public Property s_hst_data_format() As String
        Get
            Return GetValue(items.s_hst_data_format)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_data_format, Value)
        End Set
    End Property
    Public Property s_hst_load_length() As String
        Get
            Return GetValue(items.s_hst_load_length)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_load_length, Value)
        End Set
    End Property
    Public Property s_hst_bit_length() As String
        Get
            Return GetValue(items.s_hst_bit_length)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_bit_length, Value)
        End Set
    End Property
    Public Property s_hst_check() As String
        Get
            Return GetValue(items.s_hst_check)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_check, Value)
        End Set
    End Property
    Public Property s_hst_stop_bit() As String
        Get
            Return GetValue(items.s_hst_stop_bit)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_stop_bit, Value)
        End Set
    End Property
    Public Property s_hst_parity() As String
        Get
            Return GetValue(items.s_hst_parity)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_hst_parity, Value)
        End Set
    End Property
    Public Property s_reserv03() As String
        Get
            Return GetValue(items.s_reserv03)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv03, Value)
        End Set
    End Property
    ''' <summary>
    ''' Indexed form: the base receives items.s_erase_block plus the index. That entry's size is 16
    ''' after Init, while the s_erase_block_array slot is 224, room for 14 such elements (224 / 16).
    ''' </summary>
    Public Property s_erase_block(ByVal index As Integer) As String
        Get
            Return GetValue(items.s_erase_block, index)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_erase_block, index, Value)
        End Set
    End Property
    ''' <summary>
    ''' The parameterless overload reads or writes the whole 224-size s_erase_block_array entry at
    ''' once, not one element; after it the running total of sizes is 1024.
    ''' </summary>
    Public Property s_erase_block() As String
        Get
            Return GetValue(items.s_erase_block_array)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_erase_block_array, Value)
        End Set
    End Property

    ''' <summary>
    ''' The ten s_tgt_ properties from s_tgt_uart_csi to s_tgt_mode are all size 4, together 40,
    ''' bringing the total to 1064.
    ''' </summary>
    Public Property s_tgt_uart_csi() As String
        Get
            Return GetValue(items.s_tgt_uart_csi)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_uart_csi, Value)
        End Set
    End Property
    Public Property s_tgt_uart_baud() As String
        Get
            Return GetValue(items.s_tgt_uart_baud)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_uart_baud, Value)
        End Set
    End Property
    Public Property s_tgt_csi_baud() As String
        Get
            Return GetValue(items.s_tgt_csi_baud)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_csi_baud, Value)
        End Set
    End Property
    Public Property s_tgt_tvcc_threshold() As String
        Get
            Return GetValue(items.s_tgt_tvcc_threshold)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_tvcc_threshold, Value)
        End Set
    End Property
    Public Property s_tgt_freq() As String
        Get
            Return GetValue(items.s_tgt_freq)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_freq, Value)
        End Set
    End Property
    Public Property s_tgt_channel() As String
        Get
            Return GetValue(items.s_tgt_channel)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_channel, Value)
        End Set
    End Property
    Public Property s_tgt_erase_init() As String
        Get
            Return GetValue(items.s_tgt_erase_init)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_erase_init, Value)
        End Set
    End Property
    Public Property s_tgt_tvcc_th2() As String
        Get
            Return GetValue(items.s_tgt_tvcc_th2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_tvcc_th2, Value)
        End Set
    End Property
    Public Property s_tgt_reset() As String
        Get
            Return GetValue(items.s_tgt_reset)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_reset, Value)
        End Set
    End Property
    Public Property s_tgt_mode() As String
        Get
            Return GetValue(items.s_tgt_mode)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_mode, Value)
        End Set
    End Property
    ''' <summary>
    ''' Indexed form over items.s_prm_str, whose element size is 16 after Init; the 256-size array
    ''' slot holds 16 such elements (256 / 16).
    ''' </summary>
    Public Property s_prm_str(ByVal index As Integer) As String
        Get
            Return GetValue(items.s_prm_str, index)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_prm_str, index, Value)
        End Set
    End Property
    ''' <summary>
    ''' The parameterless overload covers the whole 256-size s_prm_str_array entry; the running
    ''' total of sizes is 1320 after it.
    ''' </summary>
    Public Property s_prm_str() As String
        Get
            Return GetValue(items.s_prm_str_array)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_prm_str_array, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_wdt, s_appli_read and s_appli_key_len are size 4 each.
    ''' </summary>
    Public Property s_wdt() As String
        Get
            Return GetValue(items.s_wdt)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_wdt, Value)
        End Set
    End Property
    Public Property s_appli_read() As String
        Get
            Return GetValue(items.s_appli_read)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_read, Value)
        End Set
    End Property
    Public Property s_appli_key_len() As String
        Get
            Return GetValue(items.s_appli_key_len)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_key_len, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_appli_key is the largest single field, size 512, bringing the running total to 1844.
    ''' </summary>
    Public Property s_appli_key() As String
        Get
            Return GetValue(items.s_appli_key)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_key, Value)
        End Set
    End Property
    ''' <summary>
    ''' The four s_appli_wait_t properties are size 4 each.
    ''' </summary>
    Public Property s_appli_wait_t1() As String
        Get
            Return GetValue(items.s_appli_wait_t1)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_wait_t1, Value)
        End Set
    End Property
    Public Property s_appli_wait_t2() As String
        Get
            Return GetValue(items.s_appli_wait_t2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_wait_t2, Value)
        End Set
    End Property
    Public Property s_appli_wait_t3() As String
        Get
            Return GetValue(items.s_appli_wait_t3)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_wait_t3, Value)
        End Set
    End Property
    Public Property s_appli_wait_t4() As String
        Get
            Return GetValue(items.s_appli_wait_t4)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_wait_t4, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_vpp1 and s_vpp2 are size 4 each; their _max and _min counterparts further down are also
    ''' size 4.
    ''' </summary>
    Public Property s_vpp1() As String
        Get
            Return GetValue(items.s_vpp1)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_vpp1, Value)
        End Set
    End Property
    Public Property s_vpp2() As String
        Get
            Return GetValue(items.s_vpp2)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_vpp2, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_appli_nack and the four s_appli_code_ properties are all size 4, adding 20 in total.
    ''' </summary>
    Public Property s_appli_nack() As String
        Get
            Return GetValue(items.s_appli_nack)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_nack, Value)
        End Set
    End Property
    Public Property s_appli_code_str() As String
        Get
            Return GetValue(items.s_appli_code_str)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_code_str, Value)
        End Set
    End Property
    Public Property s_appli_code_ack() As String
        Get
            Return GetValue(items.s_appli_code_ack)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_code_ack, Value)
        End Set
    End Property
    Public Property s_appli_code_nack() As String
        Get
            Return GetValue(items.s_appli_code_nack)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_code_nack, Value)
        End Set
    End Property
    Public Property s_appli_code_error() As String
        Get
            Return GetValue(items.s_appli_code_error)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_appli_code_error, Value)
        End Set
    End Property
    ''' <summary>
    ''' Four size-4 limits for s_vpp1 and s_vpp2, bringing the running total to 1904.
    ''' </summary>
    Public Property s_vpp1_max() As String
        Get
            Return GetValue(items.s_vpp1_max)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_vpp1_max, Value)
        End Set
    End Property
    Public Property s_vpp1_min() As String
        Get
            Return GetValue(items.s_vpp1_min)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_vpp1_min, Value)
        End Set
    End Property
    Public Property s_vpp2_max() As String
        Get
            Return GetValue(items.s_vpp2_max)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_vpp2_max, Value)
        End Set
    End Property
    Public Property s_vpp2_min() As String
        Get
            Return GetValue(items.s_vpp2_min)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_vpp2_min, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_write_time has size 4 and s_reserv04 has 12, putting the total at 1920.
    ''' </summary>
    Public Property s_write_time() As String
        Get
            Return GetValue(items.s_write_time)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_write_time, Value)
        End Set
    End Property
    Public Property s_reserv04() As String
        Get
            Return GetValue(items.s_reserv04)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv04, Value)
        End Set
    End Property
    ''' <summary>
    ''' s_tgt_vbat_threshold (4) and the final s_reserv05 (124) close the list at a total of 2048.
    ''' </summary>
    Public Property s_tgt_vbat_threshold() As String
        Get
            Return GetValue(items.s_tgt_vbat_threshold)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_tgt_vbat_threshold, Value)
        End Set
    End Property
    Public Property s_reserv05() As String
        Get
            Return GetValue(items.s_reserv05)
        End Get
        Set(ByVal Value As String)
            SetValue(items.s_reserv05, Value)
        End Set
    End Property

    ''' <summary>
    ''' The new instance builds its own size and position tables in its constructor, so only the
    ''' buffer contents are carried over through CopyTo; the layout itself is not copied.
    ''' </summary>
    Public Function Clone() As _S_ParaChr
        Dim newP As New _S_ParaChr()
        Me.CopyTo(newP)
        Return newP
    End Function
    ''' <summary>
    ''' Shadows hides the base Clear by name, so a call through a clsByte-typed reference reaches
    ''' the base method directly; that gives the same result here because this method only
    ''' delegates.
    ''' </summary>
    Public Shadows Sub Clear()
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' The target keeps its own _siz and _pos, which match this instance's because both ran the
    ''' same Init. ByRef would let the method replace the caller's variable, but the body only calls
    ''' SetData on it.
    ''' </summary>
    Public Sub CopyTo(ByRef obj As _S_ParaChr)
        obj.SetData(Me._buf)
    End Sub

    Private Sub Init()
        ' With items.max as the upper bound, ReDim gives indexes 0 through 82, one more than the
        ' 82 fields, so every enum value including max is a valid index.
        ReDim _siz(items.max), _pos(items.max)

        ' Moto1K, s_erase_block and s_prm_str start at 0 here and get their real sizes only after
        ' MyBase.Init, so during that call the base sees those three entries as zero.
        _siz(items.Moto1K) = 0
        _siz(items.s_id_1) = 2
        _siz(items.s_id_2) = 6
        _siz(items.s_mcu) = 40
        _siz(items.s_card_buf_size) = 8
        _siz(items.s_tgt_buf_size) = 8
        _siz(items.s_pc_card_size) = 8
        _siz(items.s_code) = 40
        ' Sizes from s_id_1 through this entry add up to 240.
        _siz(items.s_reserv00) = 128
        _siz(items.s_mcu_first) = 8
        _siz(items.s_mcu_last) = 8
        _siz(items.s_option_flag) = 4
        _siz(items.s_write_flag) = 4
        _siz(items.s_block_alignment) = 2
        _siz(items.s_read_verify_mode) = 2
        _siz(items.s_buffer_ram_initial_moder) = 2
        _siz(items.s_sum_mode) = 2
        _siz(items.s_reserv_8_a) = 2
        _siz(items.s_ldata_chk) = 2
        _siz(items.s_reserv_8_b) = 4
        _siz(items.s_version_no) = 12
        _siz(items.s_mp_no) = 28
        _siz(items.s_reserv01) = 64
        ' The running total of sizes reaches 512 with this entry.
        _siz(items.s_tgt_define1) = 128
        _siz(items.s_adset_first) = 8
        _siz(items.s_adset_last) = 8
        _siz(items.s_adset_rom) = 8
        _siz(items.s_adset_offset) = 8
        _siz(items.s_current_file) = 28
        _siz(items.s_curfile_date) = 4
        _siz(items.s_curfile_time) = 4
        _siz(items.s_reserv011) = 4
        _siz(items.s_out_first) = 8
        _siz(items.s_out_last) = 8
        _siz(items.s_reserv02) = 40
        _siz(items.s_tgt_define2) = 32
        ' The running total of sizes reaches 768 with s_user_id.
        _siz(items.s_user_id) = 96
        _siz(items.s_hst_baud) = 4
        _siz(items.s_hst_data_format) = 4
        _siz(items.s_hst_load_length) = 4
        _siz(items.s_hst_bit_length) = 4
        _siz(items.s_hst_check) = 4
        _siz(items.s_hst_stop_bit) = 4
        _siz(items.s_hst_parity) = 4
        ' The running total of sizes reaches 800 after the eight size-4 entries ending here.
        _siz(items.s_reserv03) = 4
        _siz(items.s_erase_block) = 0
        ' 224 against the 16 later set for s_erase_block gives 14 elements; sizes through this
        ' entry add to 1024.
        _siz(items.s_erase_block_array) = 224
        _siz(items.s_tgt_uart_csi) = 4
        _siz(items.s_tgt_uart_baud) = 4
        _siz(items.s_tgt_csi_baud) = 4
        _siz(items.s_tgt_tvcc_threshold) = 4
        _siz(items.s_tgt_freq) = 4
        _siz(items.s_tgt_channel) = 4
        _siz(items.s_tgt_erase_init) = 4
        _siz(items.s_tgt_tvcc_th2) = 4
        _siz(items.s_tgt_reset) = 4
        _siz(items.s_tgt_mode) = 4
        _siz(items.s_prm_str) = 0
        ' 256 against the 16 later set for s_prm_str gives 16 elements; the running total is 1320.
        _siz(items.s_prm_str_array) = 256
        _siz(items.s_wdt) = 4
        _siz(items.s_appli_read) = 4
        _siz(items.s_appli_key_len) = 4
        ' The largest single size in the table, bringing the running total to 1844.
        _siz(items.s_appli_key) = 512
        _siz(items.s_appli_wait_t1) = 4
        _siz(items.s_appli_wait_t2) = 4
        _siz(items.s_appli_wait_t3) = 4
        _siz(items.s_appli_wait_t4) = 4
        _siz(items.s_vpp1) = 4
        _siz(items.s_vpp2) = 4
        _siz(items.s_appli_nack) = 4
        _siz(items.s_appli_code_str) = 4
        _siz(items.s_appli_code_ack) = 4
        _siz(items.s_appli_code_nack) = 4
        _siz(items.s_appli_code_error) = 4
        _siz(items.s_vpp1_max) = 4
        _siz(items.s_vpp1_min) = 4
        _siz(items.s_vpp2_max) = 4
        _siz(items.s_vpp2_min) = 4
        _siz(items.s_write_time) = 4
        _siz(items.s_reserv04) = 12
        _siz(items.s_tgt_vbat_threshold) = 4
        ' With s_reserv05 the pre-Init sizes sum to 2048, which equals &H800; changing any size
        ' above moves that total away from Moto1K's size unless a reserve entry is resized to
        ' match.
        _siz(items.s_reserv05) = 124
        ' Receives the last enum value, 82, which is the number of fields and the same upper bound
        ' used in the ReDim above.
        MyBase.Init(items.max)
        ' Set after the base call, so the base saw the zero assigned earlier; &H800 is 2048, the
        ' combined size of all other fields.
        _siz(items.Moto1K) = &H800
        ' 16 per element: 14 fit in the 224-size erase-block array slot, and 16 fit in the
        ' 256-size prm_str slot on the next line.
        _siz(items.s_erase_block) = 16
        _siz(items.s_prm_str) = 16
    End Sub
    ''' <summary>
    ''' Each member's numeric value is the index into _siz and _pos, and max must stay last so it
    ''' equals the field count. Adding a field needs a member here before max, a size in Init and a
    ''' property.
    ''' </summary>
    Private Enum items
        Moto1K
        s_id_1
        s_id_2
        s_mcu
        s_card_buf_size
        s_tgt_buf_size
        s_pc_card_size
        s_code
        s_reserv00
        s_mcu_first
        s_mcu_last
        s_option_flag
        s_write_flag
        s_block_alignment
        s_read_verify_mode
        s_buffer_ram_initial_moder
        s_sum_mode
        s_reserv_8_a
        s_ldata_chk
        s_reserv_8_b
        s_version_no
        s_mp_no
        s_reserv01
        s_tgt_define1
        s_adset_first
        s_adset_last
        s_adset_rom
        s_adset_offset
        s_current_file
        s_curfile_date
        s_curfile_time
        s_reserv011
        s_out_first
        s_out_last
        s_reserv02
        s_tgt_define2
        s_user_id
        s_hst_baud
        s_hst_data_format
        s_hst_load_length
        s_hst_bit_length
        s_hst_check
        s_hst_stop_bit
        s_hst_parity
        s_reserv03
        s_erase_block
        s_erase_block_array
        s_tgt_uart_csi
        s_tgt_uart_baud
        s_tgt_csi_baud
        s_tgt_tvcc_threshold
        s_tgt_freq
        s_tgt_channel
        s_tgt_erase_init
        s_tgt_tvcc_th2
        s_tgt_reset
        s_tgt_mode
        s_prm_str
        s_prm_str_array
        s_wdt
        s_appli_read
        s_appli_key_len
        s_appli_key
        s_appli_wait_t1
        s_appli_wait_t2
        s_appli_wait_t3
        s_appli_wait_t4
        s_vpp1
        s_vpp2
        s_appli_nack
        s_appli_code_str
        s_appli_code_ack
        s_appli_code_nack
        s_appli_code_error
        s_vpp1_max
        s_vpp1_min
        s_vpp2_max
        s_vpp2_min
        s_write_time
        s_reserv04
        s_tgt_vbat_threshold
        s_reserv05
        max
    End Enum

End Class
