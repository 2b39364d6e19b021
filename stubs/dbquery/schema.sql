-- Schema of the dbquery stand-in: every table and view that DShuttle's statements name, with the
-- columns they name. Dates are text, kept as the program writes them. The rows at the end are the
-- DSHUTTLE product and the SYSTEM site's view template that a new category copies. No licence is
-- granted here: mdp_product_license holds none.
create schema if not exists dbo;
set search_path = dbo, public;

create table obreren_account (account_id text primary key, account_owner text);
create table obreren_user_account (user_id text primary key, password text, first_name text, last_name text,
    account_id text, permission_level text);
create table obreren_site (site_id text primary key, account_id text, site_name text);
create view v_mdp_site_user as
    select s.site_id, s.site_name, u.user_id, u.password, u.first_name, u.last_name, u.permission_level
    from obreren_site s inner join obreren_user_account u on u.account_id = s.account_id;

create table mdp_site (site_id text primary key, account_id text, current_file_list text);
create table mdp_product (product_id text primary key, product_name text, version_major integer, version_minor integer,
    version_revision integer, release_date text, release_type text, active text);
create table mdp_product_license (account_id text, product_id text, license_type text, license_count integer,
    expiration_date date, primary key (account_id, product_id));
create table mdp_license (row_id serial primary key, account_id text, computer_id text, product_id text, license_id text);
create table mdp_user_message (row_id serial primary key, site_id text, product_id text default '', user_id text,
    message text, user_lockout text default 'N', repeating text default 'N', active text default 'Y');
create table mdp_client_folder (row_id serial primary key, site_id text, computer_id text, folder_type text,
    client_application text, folder text, security_id text);
create table mdp_ftp (row_id serial primary key, site_id text, account_type text, active text, ftp_server text,
    ftp_userid text, ftp_password text, ftp_path text, rackspace_userid text, rackspace_api_key text, rackspace_container text);

create table mdp_approval (row_id serial primary key, site_id text, file_name text, approval_email_address text,
    category_name text, type text, approved text);
create table mdp_storage (row_id serial primary key, site_id text, file_name text, file_size bigint, location text,
    file_extension text, date_time_stamp text);
create table mdp_bandwidth_and_storage (row_id serial primary key, site_id text, year_month text, storage bigint);
create table mdp_document (row_id serial primary key, site_id text, file_name text, file_size bigint, file_date text,
    owner text, category_name text, url text, source text, display text, display_start text, display_end text,
    last_update text, active text, ready_to_delete text, meta_refresh text);
create table mdp_document_meta (row_id serial primary key, site_id text, document_id integer, file_name text,
    column_name text, value text, display text, update_flag text);
create table mdp_category (row_id serial primary key, site_id text, category_name text);
create table mdp_category_column (row_id serial primary key, site_id text, category_name text, column_name text,
    column_renamed text, update_flag text);
create table mdp_view (row_id serial primary key, site_id text, view_name text, availability text, sort_by text,
    sort_order text, security_token text, state text, computer_height text, computer_width text, computer_page_size text,
    mobile_height text, mobile_width text, mobile_page_size text, mobile_view_format text, computer_view_format text,
    upload_token text);
create table mdp_view_display (row_id serial primary key, site_id text, category_name text, view_name text,
    column_name text, sort_order text, state text, update_flag text);
create table mdp_view_style (row_id serial primary key, site_id text, view_name text, default_style text, format text,
    device text, link_color text, link_color_visited text, link_color_hover text, link_color_active text,
    table_outside_border_color text, table_outside_border_width text, table_border_width text, table_border_color text,
    table_background_color text, table_background_image text, table_header_font_family text,
    table_header_font_color text, table_header_font_size text, table_header_font_weight text,
    table_header_font_style text, table_header_background_color text, table_header_font_variant text,
    table_font_style text, table_font_family text, table_font_color text, table_font_size text,
    table_font_variant text, table_font_weight text, state text);
create table epe_email_messages (row_id serial primary key, site_id text, email_address text, format text, subject text,
    content text, cc text, reply_to text, edit_mode text, character_set text, send_from_user_machine text,
    processed text, date_created text);

insert into mdp_product values ('DSHUTTLE', 'Document Shuttle', 1, 0, 0, '2026-12-15', 'RELEASE', 'Y');
insert into mdp_view (site_id, view_name, availability, sort_by, sort_order, security_token, state, computer_height,
    computer_width, computer_page_size, mobile_height, mobile_width, mobile_page_size, mobile_view_format,
    computer_view_format, upload_token)
    values ('SYSTEM', 'SYSTEM', 'PRIVATE', 'Title', 'ASC', '', 'STAGING', '600', '800', '25', '480', '320', '10',
    'LIST', 'TABLE', '');
insert into mdp_view_display (site_id, category_name, view_name, column_name, sort_order, state, update_flag)
    values ('SYSTEM', 'SYSTEM', 'SYSTEM', 'Title', '1', 'STAGING', ''),
           ('SYSTEM', 'SYSTEM', 'SYSTEM', 'Description', '2', 'STAGING', '');
insert into mdp_view_style (site_id, view_name, default_style, format, device, link_color, link_color_visited,
    link_color_hover, link_color_active, table_outside_border_color, table_outside_border_width, table_border_width,
    table_border_color, table_background_color, table_background_image, table_header_font_family,
    table_header_font_color, table_header_font_size, table_header_font_weight, table_header_font_style,
    table_header_background_color, table_header_font_variant, table_font_style, table_font_family, table_font_color,
    table_font_size, table_font_variant, table_font_weight, state)
    values ('SYSTEM', 'SYSTEM', 'Y', 'TABLE', 'COMPUTER', '#0000FF', '#800080', '#FF0000', '#0000FF', '#000000', '1px',
    '1px', '#C0C0C0', '#FFFFFF', '', 'Arial', '#FFFFFF', '10pt', 'bold', 'normal', '#336699', 'normal', 'normal',
    'Arial', '#000000', '9pt', 'normal', 'normal', 'STAGING');
